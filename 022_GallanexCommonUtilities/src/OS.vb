' Declares Win16 kernel entry points for the Windows version, environment flags, free memory and
' global heap compaction, together with private WF_ bit constants named after the flag bits that
' GetWinFlags reports.
Imports System.Runtime.InteropServices

Public Class OS
    Private Const WF_CPU286 As Integer = 2
    Private Const WF_CPU386 As Integer = 4
    Private Const WF_CPU486 As Integer = 8
    Private Const WF_80x87 As Integer = 1024
    Private Const WF_STANDARD As Integer = 16
    Private Const WF_ENHANCED As Integer = 32
    Private Const WF_WINNT As Integer = 16384

    ''' <summary>
    ''' ExactSpelling makes the runtime bind to exactly this entry-point name with no A/W suffix.
    ''' SetLastError lets callers read the error through Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("kernel", EntryPoint:="GetVersion", ExactSpelling:=True, _
       CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function GetVersion() As Int64
    End Function

    <DllImport("kernel", EntryPoint:="GetWinFlags", ExactSpelling:=True, _
       CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function GetWinFlags() As Int64
    End Function

    <DllImport("kernel", EntryPoint:="GetFreeSpace", ExactSpelling:=True, _
       CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function GetFreeSpace(ByVal wFlags As Int32) As Int64
    End Function

    <DllImport("kernel", EntryPoint:="GlobalCompact", ExactSpelling:=True, _
       CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function GlobalCompact(ByVal dwMinFree As Int64) As Int64
    End Function
End Class
