' Shared helpers for Windows process control, file and folder checks, text file I/O and a WMI
' hardware query; every member is a Shared function except one private instance routine for gzip
' compression. The process helpers shell out to regsvr32, or start and kill processes.
' StartProcess and KillProcess then check the outcome by calling IsRunning after a one-second
' pause, so they rely on it matching names without an extension. The path helpers wrap
' System.IO.Path, and StartProcess uses one of them to get its process name. Failures are handled
' differently per method: some log and return False, some swallow errors and others rethrow.
Option Strict On
Option Explicit On

Imports System
Imports System.IO
Imports System.IO.Compression
Imports System.Management

Public Class Computer

    ''' <summary>
    ''' Runs regsvr32 on an existing file and waits for it to finish. The result is True only when
    ''' its exit code is 0. A missing file returns False. Any exception is logged under a fixed tag
    ''' and yields False.
    ''' </summary>
    Public Shared Function RegisterDLL(ByVal DLLFilePath As String, ByVal RunSilent As Boolean) As Boolean
        Try
            If System.IO.File.Exists(DLLFilePath) Then
                Dim psRegsvr As New System.Diagnostics.Process
                psRegsvr.StartInfo.FileName = "regsvr32.exe"
                psRegsvr.StartInfo.UseShellExecute = False
                If RunSilent = True Then
                    ' The path is wrapped in quotes so a path containing spaces stays one
                    ' argument; /s stops regsvr32 from showing its result dialog.
                    psRegsvr.StartInfo.Arguments = """" & DLLFilePath & """ /s"
                    psRegsvr.Start()
                    psRegsvr.WaitForExit()
                    ' Assigning to the function name stores the result, which the later Return
                    ' RegisterDLL hands back after the process handle is closed.
                    RegisterDLL = (psRegsvr.ExitCode = 0)
                    psRegsvr.Close()
                Else
                    psRegsvr.StartInfo.Arguments = """" & DLLFilePath & """"
                    psRegsvr.Start()
                    psRegsvr.WaitForExit()
                    RegisterDLL = (psRegsvr.ExitCode = 0)
                    psRegsvr.Close()
                End If
                Return RegisterDLL
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "Register:adxLoader.dll")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Starts regsvr32 with /u and returns True as soon as the process is launched. Unlike
    ''' RegisterDLL it neither waits for the process to exit nor reads its exit code, so True means
    ''' only that unregistration was started.
    ''' </summary>
    Public Shared Function UnRegisterDLL(ByVal DLLFilePath As String, ByVal RunSilent As Boolean) As Boolean
        Try
            If System.IO.File.Exists(DLLFilePath) Then
                Dim psRegsvr As New System.Diagnostics.Process
                psRegsvr.StartInfo.FileName = "regsvr32.exe"
                psRegsvr.StartInfo.UseShellExecute = False
                If RunSilent = True Then
                    psRegsvr.StartInfo.Arguments = """" & DLLFilePath & """ /s /u"
                    psRegsvr.Start()
                    psRegsvr.Close()
                Else
                    psRegsvr.StartInfo.Arguments = """" & DLLFilePath & """ /u"
                    psRegsvr.Start()
                    psRegsvr.Close()
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "Register:adxLoader.dll")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Launches an existing file, ignoring any launch error, then reports whether a process with
    ''' the file's base name is running. For "C:\Tools\app.exe" it checks for "app". It can
    ''' therefore return True for a copy that was already running, even if the file was missing.
    ''' </summary>
    Public Shared Function StartProcess(ByVal sProcessFileName As String) As Boolean
        Try
            If System.IO.File.Exists(sProcessFileName) = True Then
                Dim startInfo As New ProcessStartInfo()
                startInfo.FileName = sProcessFileName
                Dim oProcess As Process = Process.Start(startInfo)
                ' Close releases the handle only; the started process keeps running.
                If oProcess IsNot Nothing Then oProcess.Close()
            End If
        Catch
        End Try
        ' The one-second pause gives the new process time to appear in the process list before
        ' IsRunning looks for it.
        Threading.Thread.Sleep(1000)
        Return Computer.IsRunning(Computer.JustFileNameNoExt(sProcessFileName))
    End Function


    ''' <summary>
    ''' Kills every process whose name matches sProcess, ignoring case. Give the name without
    ''' ".exe", because ProcessName has no extension. The first exception, such as access denied,
    ''' ends the loop silently. The return value comes from IsRunning, so True means a matching
    ''' process is still alive, which signals that the kill did not fully succeed.
    ''' </summary>
    Public Shared Function KillProcess(ByVal sProcess As String) As Boolean
        Try
            For Each ProcessToKill As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses
                If (ProcessToKill.ProcessName.ToUpper = sProcess.ToUpper) Then
                    ProcessToKill.Kill()
                End If
            Next
        Catch
        End Try
        Threading.Thread.Sleep(1000)
        Return Computer.IsRunning(sProcess)
    End Function


    ''' <summary>
    ''' Compares names after ToUpper, so "NOTEPAD" matches a process named notepad. Returns on the
    ''' first match. Errors while listing processes are rethrown to the caller.
    ''' </summary>
    Public Shared Function IsRunning(ByVal sProcess As String) As Boolean
        Try
            For Each ProcessLook As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses
                If (ProcessLook.ProcessName.ToUpper = sProcess.ToUpper) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Treats a file as in use when it cannot be opened for read/write while sharing read/write.
    ''' Any open failure, including a read-only file or denied access, therefore returns True. A
    ''' file that does not exist returns False.
    ''' </summary>
    Public Shared Function FileInUse(ByVal fileName As [String]) As Boolean
        Dim strm As FileStream = Nothing

        If Not File.Exists(fileName) Then
            Return False
        End If

        Try
            strm = New FileStream(fileName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
            Return False
        Catch
            Return True
        Finally
            If Not (strm Is Nothing) Then
                strm.Close()
                strm.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' A Nothing path returns False without touching the file system.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        If Not FolderPath Is Nothing Then
            Dim di As New DirectoryInfo(FolderPath)
            Return di.Exists
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Copies a folder tree recursively. It returns False when the source is missing. It throws
    ''' when the destination's parent folder is missing. It creates the destination folder itself if
    ''' needed. With Overwrite False, files already in the destination are kept, and only absent
    ''' ones are copied. The results of the recursive calls are ignored, and exceptions are
    ''' rethrown.
    ''' </summary>
    Public Shared Function CopyDirectory(ByVal SourcePath As String, ByVal DestPath As String, Optional ByVal Overwrite As Boolean = False) As Boolean
        Try
            Dim SourceDir As New DirectoryInfo(SourcePath)
            Dim DestDir As New DirectoryInfo(DestPath)

            ' the source directory must exist, otherwise nothing is copied
            If SourceDir.Exists Then
                ' if destination SubDir's parent SubDir does not exist throw an exception
                If Not DestDir.Parent.Exists Then
                    Throw New DirectoryNotFoundException _
                          ("Destination directory does not exist: " + DestDir.Parent.FullName)
                End If
                If Not DestDir.Exists Then
                    DestDir.Create()
                End If
                Dim File As FileInfo
                ' Get the files in the source SubDir and copy to the destination SubDir
                For Each File In SourceDir.GetFiles()
                    If Overwrite = True Then
                        File.CopyTo(Path.Combine(DestDir.FullName, File.Name), True)
                    Else
                        If Not IO.File.Exists(Path.Combine(DestDir.FullName, File.Name)) Then
                            File.CopyTo(Path.Combine(DestDir.FullName, File.Name), False)
                        End If
                    End If
                Next
                Dim SubDir As DirectoryInfo
                ' Get the subdirectories in the source SubDir And copy to the destination SubDir
                For Each SubDir In SourceDir.GetDirectories()
                    ' Each nested call meets the parent check because DestDir was created above,
                    ' so only the top-level destination needs an existing parent.
                    CopyDirectory(SubDir.FullName, Path.Combine(DestDir.FullName, SubDir.Name), Overwrite)
                Next
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Gzips inputFileName into outputFileName, which FileMode.Create overwrites if it exists. The
    ''' nested Using blocks dispose the GZipStream first, which writes the gzip trailer into
    ''' targetStream before that stream closes.
    ''' </summary>
    Private Sub CompressFile(ByVal inputFileName As String, ByVal outputFileName As String)
        Try
            Using sourceStream As New FileStream(inputFileName, FileMode.Open)
                Using targetStream As New FileStream(outputFileName, FileMode.Create)
                    Using compressStream As New GZipStream(targetStream, CompressionMode.Compress)
                        Dim numRead As Integer = 0
                        ' VB array bounds are upper indexes, so buffer(9999) holds the 10000 bytes
                        ' each Read asks for.
                        Dim buffer(9999) As Byte
                        While True
                            numRead = sourceStream.Read(buffer, 0, 10000)
                            If numRead = 0 Then
                                Exit While
                            End If
                            compressStream.Write(buffer, 0, numRead)
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Function JustFileNameNoExt(ByVal FullPath As String) As String
        Return System.IO.Path.GetFileNameWithoutExtension(FullPath)
    End Function

    Public Shared Function JustExtension(ByVal FullPath As String) As String
        Return System.IO.Path.GetExtension(FullPath)
    End Function

    Public Shared Function JustFileName(ByVal FullPath As String) As String
        Return System.IO.Path.GetFileName(FullPath)
    End Function

    ''' <summary>
    ''' Relative paths are resolved against the process's current directory.
    ''' </summary>
    Public Shared Function JustFullPath(ByVal FullPath As String) As String
        Return System.IO.Path.GetFullPath(FullPath)
    End Function

    Public Shared Function JustPathRoot(ByVal FullPath As String) As String
        Return System.IO.Path.GetPathRoot(FullPath)
    End Function

    ''' <summary>
    ''' Returns Nothing for a root path such as "C:\" because it has no parent directory.
    ''' </summary>
    Public Shared Function JustPath(ByVal FullPath As String) As String
        Return System.IO.Path.GetDirectoryName(FullPath)
    End Function

    ''' <summary>
    ''' Reads the whole file into memory; StreamReader detects the encoding from a byte order mark
    ''' and otherwise reads UTF-8.
    ''' </summary>
    Public Shared Function GetTextFromFile(ByVal FullPath As String) As String
        Try
            Using StreamIn As New StreamReader(FullPath)
                Return StreamIn.ReadToEnd
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Overwrites an existing file or creates a new one, written as UTF-8. The result is True on
    ''' success, and any failure is rethrown, so the method never returns False.
    ''' </summary>
    Public Shared Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String) As Boolean
        Dim bAns As Boolean = False
        Try
            Using objReader As New StreamWriter(FullPath)
                objReader.Write(strData)
            End Using
            bAns = True
        Catch ex As Exception
            Throw ex
        End Try
        Return bAns
    End Function

    '************************************************************************************
    'Computer Specific Functions
    '************************************************************************************

    Public Shared Function GetProcessorId() As String
        ' Queries WMI Win32_Processor. On machines with several processors the loop keeps the last
        ' ProcessorId it sees. Any failure, including a missing processorId value whose ToString
        ' throws, returns a fixed hard-coded identifier instead.
        Dim sProcessorId As String = String.Empty
        Try
            Dim query As New SelectQuery("Win32_processor")
            Dim search As New ManagementObjectSearcher(query)
            Dim info As ManagementObject
            Using results As ManagementObjectCollection = search.Get()
                For Each info In results
                    sProcessorId = info("processorId").ToString()
                    info.Dispose()
                Next
            End Using
            search.Dispose()
        Catch ex As Exception
            Return "BFEBFBFF00000F47"
        End Try
        Return sProcessorId
    End Function

End Class
