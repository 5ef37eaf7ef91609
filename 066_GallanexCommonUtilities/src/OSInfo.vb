Imports Microsoft.Win32

''' <summary>
''' The operating system the program runs on: its name and version, and whether it is a server
''' edition (where several users share one machine, as on a terminal server).
''' </summary>
Public Class OSInfo

    Private Const WindowsVersionKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ''' <summary>True on a server edition of Windows (InstallationType "Server" or "Server Core"); False elsewhere.</summary>
    Public Shared Function GetIsOSServer() As Boolean
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return False
        Try
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(WindowsVersionKey, False)
                If key Is Nothing Then Return False
                Dim installationType As String = CStr(key.GetValue("InstallationType", String.Empty))
                Return installationType.StartsWith("Server", StringComparison.OrdinalIgnoreCase)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The system's product name where Windows records one, and its version.</summary>
    Public Shared ReadOnly Property OSVersionString() As String
        Get
            Dim productName As String = String.Empty
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Try
                    Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(WindowsVersionKey, False)
                        If key IsNot Nothing Then productName = CStr(key.GetValue("ProductName", String.Empty))
                    End Using
                Catch ex As Exception
                End Try
            End If
            If productName = String.Empty Then Return Environment.OSVersion.VersionString
            Return productName & " (" & Environment.OSVersion.VersionString & ")"
        End Get
    End Property

End Class
