Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Loads the settings once and shares them. If an exception is caught, the function falls past the
''' empty Catch and returns Nothing.
''' </summary>
Public Class Settings
    Private Shared _Settings As AppSettings

    Public Shared Function Values() As AppSettings
        Try
            If _Settings Is Nothing Then
                _Settings = AppSettings.LoadState
            End If

            Return _Settings
        Catch ex As Exception

        End Try
    End Function
End Class

<Serializable()> _
Public Class AppSettings
    ''' <summary>
    ''' Holds every setting, and it is serialized together with the object.
    ''' </summary>
    Private _Col As Hashtable = New Hashtable
    ''' <summary>
    ''' Appended directly to the application's current directory to form the settings path.
    ''' </summary>
    Const _File As String = "ReserveInfo.dll"

    Public Enum eAppSettings
        User
        System
    End Enum

#Region " Default Constructor "
    Public Sub New()

    End Sub
#End Region

#Region " Indexer "
    ''' <summary>
    ''' Reading a missing key stores Nothing under it. After that, DefaultItem treats the key as
    ''' present and returns Nothing, not its default.
    ''' </summary>
    Default Property Item(ByVal Key As String) As Object
        Get
            Try
                If _Col.ContainsKey(Key) = False Then
                    _Col.Add(Key, Nothing)
                End If

                Return _Col(Key)
            Catch ex As Exception

            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                If _Col.ContainsKey(Key) = False Then
                    _Col.Add(Key, Value)
                Else
                    _Col(Key) = Value
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property
#End Region

#Region " Default Item "
    ''' <summary>
    ''' Stores Value only when the key is absent, then returns what is stored. DefaultItem("X",5)
    ''' returns 5, and a later DefaultItem("X",9) still returns 5.
    ''' </summary>
    Public Function DefaultItem(ByVal Key As String, ByVal Value As Object) As Object
        Try
            If _Col.ContainsKey(Key) = False Then
                _Col.Add(Key, Value)
            End If

            Return _Col(Key)
        Catch ex As Exception

        End Try
    End Function
#End Region

#Region " Save State "
    ''' <summary>
    ''' FileMode.Create overwrites the old file with the whole object; failures are swallowed, so
    ''' the disk copy stays unchanged.
    ''' </summary>
    Public Sub Save()
        Dim bf As New BinaryFormatter
        Try
            'Save the user settings
            Using stream As New FileStream([Global].appInfo.CurrentDirectory & _File, FileMode.Create, FileAccess.Write, FileShare.None)
                bf.Serialize(stream, Me)
            End Using

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region " Load State "
    ''' <summary>
    ''' A missing file gives empty settings. A file that cannot be deserialized is deleted and
    ''' replaced by empty settings. Other errors also return empty settings, but the file is kept.
    ''' </summary>
    Public Shared Function LoadState() As AppSettings
        Dim bf As New BinaryFormatter
        Dim stream As FileStream
        Try
            'If the file does not exist create one.
            If NOT File.Exists([Global].appInfo.CurrentDirectory & _File) Then Return New AppSettings()

            stream = New FileStream([Global].appInfo.CurrentDirectory & _File, FileMode.Open, FileAccess.Read)

            Dim app As AppSettings = CType(bf.Deserialize(stream), AppSettings)

            stream.Close()

            Return app
        Catch ex As Runtime.Serialization.SerializationException
            If stream IsNot Nothing Then stream.Close()
            ' Deleting the file stops every later load from hitting the same failure; the next
            ' Save writes a fresh file.
            If File.Exists([Global].appInfo.CurrentDirectory & _File) Then File.Delete([Global].appInfo.CurrentDirectory & _File)

            Return New AppSettings
        Catch ex As Exception
            If stream IsNot Nothing Then stream.Close()

            Return New AppSettings()
        End Try

    End Function
#End Region
End Class
