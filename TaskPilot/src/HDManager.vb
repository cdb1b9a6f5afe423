' Written for this build: the program's machine-identity helper (HDManager), which LicenseValidator
' and ManualActivationEditor call but which was not in the source. The original asked WMI for the
' disk serial and the computer's maker; WMI queries throw on Mono, so this reads what the machine
' itself offers: its machine id, its name and, where the system publishes it, its maker.
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Identifies this machine for the licence checks. The "disk serial" ties a licence to one
''' workstation, so it must be stable across runs and differ between machines.
''' </summary>
Public Class HDManager

#Region " Disk Serial "
    ''' <summary>
    ''' The machine's own id: the systemd or D-Bus machine id, or Windows' MachineGuid. Only when the
    ''' machine has none of these does it fall back to the machine's name.
    ''' </summary>
    Public Shared ReadOnly Property HDSerialNo() As String
        Get
            For Each idFile As String In New String() {"/etc/machine-id", "/var/lib/dbus/machine-id"}
                Dim id As String = ReadFirstLine(idFile)
                If id IsNot Nothing Then Return id
            Next

            Try
                Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Cryptography")
                    If key IsNot Nothing Then
                        Dim guid As Object = key.GetValue("MachineGuid")
                        If guid IsNot Nothing AndAlso CStr(guid).Trim.Length > 0 Then Return CStr(guid).Trim
                    End If
                End Using
            Catch ex As Exception
            End Try

            Return Environment.MachineName
        End Get
    End Property
#End Region

#Region " Helpers "
    ''' <summary>
    ''' The first non-blank line of a small system file, or Nothing when the file is missing or
    ''' unreadable.
    ''' </summary>
    Friend Shared Function ReadFirstLine(ByVal path As String) As String
        Try
            If File.Exists(path) Then
                For Each line As String In File.ReadAllLines(path)
                    If line.Trim.Length > 0 Then Return line.Trim
                Next
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
#End Region

#Region " clsWMI "
    ''' <summary>
    ''' The computer details sent with a licence check: its name and its maker. The values are read
    ''' once, when the object is made, as the WMI snapshot they replace was.
    ''' </summary>
    Public Class clsWMI
        Private _ComputerName As String
        Private _Manufacturer As String

        Public Sub New()
            _ComputerName = Environment.MachineName

            ' Linux publishes the maker through DMI; Windows keeps it with the BIOS details.
            _Manufacturer = ReadFirstLine("/sys/class/dmi/id/sys_vendor")
            If _Manufacturer Is Nothing Then
                Try
                    Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("HARDWARE\DESCRIPTION\System\BIOS")
                        If key IsNot Nothing AndAlso key.GetValue("SystemManufacturer") IsNot Nothing Then
                            _Manufacturer = CStr(key.GetValue("SystemManufacturer")).Trim
                        End If
                    End Using
                Catch ex As Exception
                End Try
            End If
            ' A machine that names no maker sends an empty field, as the service expects text.
            If _Manufacturer Is Nothing Then _Manufacturer = String.Empty
        End Sub

        Public ReadOnly Property ComputerName() As String
            Get
                Return _ComputerName
            End Get
        End Property

        Public ReadOnly Property Manufacturer() As String
            Get
                Return _Manufacturer
            End Get
        End Property
    End Class
#End Region

End Class
