''' <summary>
''' Reports facts about the running program and its host: the operating system version as numbers,
''' an enum and a display name, the application folder and drive, and the executing assembly's
''' version parts and title. It also decodes UTF-8 bytes and creates fresh temp folders. One shared
''' object is created on the first Instance call and returned on every later call. The Global module
''' below stores it in appInfo, next to the settings object, so other code uses them without
''' constructing anything.
''' </summary>
Public Class AppInformation
    Private Shared _AppInformation As AppInformation
    Private Sub New()
    End Sub
    Public Shared Function Instance() As AppInformation
        If _AppInformation Is Nothing Then
            _AppInformation = New AppInformation
        End If

        Return _AppInformation
    End Function
    ''' <summary>
    ''' Uses a default UTF8Encoding, so invalid byte sequences become the replacement character
    ''' instead of raising an error.
    ''' </summary>
    Public Function ByteArrayToString(ByVal bytArray() As Byte) As String
        Dim enc As New System.Text.UTF8Encoding
        Return enc.GetString(bytArray)
    End Function
    Public ReadOnly Property WindowsVersionLabel() As String
        Get
            ' Joins only the major and minor numbers; OS version 5.1.2600 gives "5.1".
            Return System.Environment.OSVersion.Version.Major.ToString & "." & System.Environment.OSVersion.Version.Minor.ToString
        End Get
    End Property
    'Generates a new temp directory and returns its path, if generation succeeds, 
    'otherwise returns Nothing
    Public ReadOnly Property GetTempFolder() As String
        Get
            ' Any exception from the path lookup or the directory creation is swallowed, so the
            ' getter reaches its end with no return and yields Nothing.
            Try
                ' Each read names a new folder after the current tick count and creates it. If two
                ' reads fall in the same tick, CreateDirectory reuses the existing folder. The
                ' backslash is appended after creation so callers can add a file name directly.
                Dim tempDir As String = System.IO.Path.GetTempPath & System.DateTime.Now.Ticks
                System.IO.Directory.CreateDirectory(tempDir)
                tempDir = tempDir & "\"
                Return tempDir
            Catch ex As Exception
            End Try
        End Get
    End Property
    Public ReadOnly Property WindowsVersion() As eWindowsVersion
        Get
            ' Major 5 with minor 0 is 2000, and any other 5.x is XP. Under major 4, minor 0 is 95,
            ' minor 1 to 89 is 98 (for example 4.10), and minor 90 or more is ME (4.90). Any other
            ' major, such as 6 or 10, falls through to WindowsOTHER.
            If System.Environment.OSVersion.Version.Major = 5 Then
                If System.Environment.OSVersion.Version.Minor = 0 Then
                    Return eWindowsVersion.Windows2000
                Else
                    Return eWindowsVersion.WindowsXP
                End If
            ElseIf System.Environment.OSVersion.Version.Major = 4 Then
                If System.Environment.OSVersion.Version.Minor > 0 And System.Environment.OSVersion.Version.Minor < 90 Then
                    Return eWindowsVersion.Windows98
                ElseIf System.Environment.OSVersion.Version.Minor = 0 Then
                    Return eWindowsVersion.Windows95
                ElseIf System.Environment.OSVersion.Version.Minor >= 90 Then
                    Return eWindowsVersion.WindowsME
                End If
            End If
            Return eWindowsVersion.WindowsOTHER
        End Get
    End Property

    Public ReadOnly Property WindowsVersionName() As String
        Get
            Select Case WindowsVersion
                Case eWindowsVersion.Windows2000
                    Return "Windows 2000"
                Case eWindowsVersion.Windows95
                    Return "Windows 95"
                Case eWindowsVersion.Windows98
                    Return "Windows 98"
                Case eWindowsVersion.WindowsME
                    Return "Windows ME"
                Case eWindowsVersion.WindowsNT
                    Return "Windows NT"
                Case eWindowsVersion.WindowsXP
                    Return "Windows XP"
                Case Else
                    Return "Windows OTHER"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' CurrentDirectory and Path both return the application base folder, not the process working
    ''' directory, so the value does not change if the working directory does.
    ''' </summary>
    Public ReadOnly Property CurrentDirectory() As String
        Get
            Return System.AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property
    Public ReadOnly Property CurrentApplicationPath() As String
        Get
            Return System.Reflection.Assembly.GetExecutingAssembly.CodeBase.ToString.Replace("file:///", "")
        End Get
    End Property
    Public ReadOnly Property Path() As String
        Get
            Return System.AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property
    Public Function GetCurrentDriveLetter() As String
        Dim path As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' Keeps the first three characters of the base folder, so "C:\Tools\" gives "C:\".
        Return path.Substring(0, 3)
    End Function

    Public ReadOnly Property Version() As String
        Get
            Return System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        End Get
    End Property

    Public ReadOnly Property VersionMajorMinor() As Decimal
        Get
            Try
                Dim vString As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
                Dim stringArray() As String = (vString.Split("."))
                Dim versionLabel As String = stringArray(0) & "." & stringArray(1)
                Return Decimal.Parse(versionLabel, Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception

            End Try
        End Get
    End Property

    Public ReadOnly Property VersionMajor() As Integer
        Get
            ' Version.ToString gives Major.Minor.Build.Revision, so the properties here read index
            ' 0 for major, 1 for minor, 2 for build and 3 for revision.
            Dim vString As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            Dim stringArray() As String = (vString.Split("."))
            Return Convert.ToInt32(Decimal.Parse(stringArray(0)))
        End Get
    End Property

    Public ReadOnly Property VersionMinor() As Integer
        Get
            Dim vString As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            Dim stringArray() As String = (vString.Split("."))
            Return Convert.ToInt32(Decimal.Parse(stringArray(1)))
        End Get
    End Property

    Public ReadOnly Property VersionRevision() As Integer
        Get
            Dim vString As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            Dim stringArray() As String = (vString.Split("."))
            Return Convert.ToInt32(Decimal.Parse(stringArray(3)))
        End Get
    End Property

    Public ReadOnly Property VersionBuild() As Integer
        Get
            Dim vString As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            Dim stringArray() As String = (vString.Split("."))
            Return Convert.ToInt32(Decimal.Parse(stringArray(2)))
        End Get
    End Property

    Public ReadOnly Property Title() As String
        Get
            Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            ' Returns an empty string rather than Nothing when the assembly has no title
            ' attribute.
            If asm.IsDefined(GetType(System.Reflection.AssemblyTitleAttribute), True) Then
                Dim info As Attribute = Attribute.GetCustomAttribute(asm, GetType(System.Reflection.AssemblyTitleAttribute))
                Dim infoArray As Reflection.AssemblyTitleAttribute = CType(info, Reflection.AssemblyTitleAttribute)
                Return infoArray.Title
            End If

            Return ""
        End Get
    End Property
End Class

''' <summary>
''' Both fields are filled when the module is first touched, which gives the whole program one
''' shared appInfo and one applicationSettings reference.
''' </summary>
Module [Global]
    Public appInfo As AppInformation = AppInformation.Instance()
    Public applicationSettings As AppSettings = Settings.Values()
End Module
