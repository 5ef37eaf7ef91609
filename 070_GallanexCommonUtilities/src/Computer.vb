' Static helpers for the local machine. They register and unregister COM DLLs by launching
' regsvr32.exe, start, stop and detect processes by name, probe files and folders, copy directory
' trees, wrap System.IO.Path, read and write whole text files, and read the processor ID through
' WMI. StartProcess and KillProcess both end by sleeping one second and then calling IsRunning, so
' their results describe the process list after that wait. StartProcess first strips the path and
' extension with JustFileNameNoExt, because Process.ProcessName carries neither. No state is kept
' between calls.
Imports System
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports Microsoft.Win32


Public Class Computer
    'This function will register a dll file
    Public Shared Function RegisterDLL(DLLFilePath As String, RunSilent As Boolean) As Boolean
        ' A missing file returns False without launching anything, and any exception from starting
        ' the process is logged and also yields False.
        Try
            If System.IO.File.Exists(DLLFilePath) Then
                Dim Proc As Process = New Process
                With Proc
                    .StartInfo.FileName = "regsvr32.exe"
                    .StartInfo.UseShellExecute = False
                    If RunSilent = True Then
                        ' The path is wrapped in double quotes (Chr(34)) so a path with spaces
                        ' reaches regsvr32 as one argument, and /s suppresses its message boxes.
                        ' Both branches wait for exit and map exit code 0 to True and any other
                        ' code to False.
                        .StartInfo.Arguments = "" & Chr(34) & DLLFilePath & Chr(34) & " /s"
                        .Start()
                        .WaitForExit()
                        RegisterDLL = (.ExitCode = 0)
                        .Close()
                    Else
                        .StartInfo.Arguments = "" & Chr(34) & DLLFilePath & Chr(34) & ""
                        .Start()
                        .WaitForExit()
                        RegisterDLL = (.ExitCode = 0)
                        .Close()
                    End If
                End With
                ' RegisterDLL is the implicit return variable here, already set from the exit code
                ' in whichever branch ran.
                Return RegisterDLL
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "Register:adxLoader.dll")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike RegisterDLL, neither branch waits for regsvr32 to finish or reads its exit code, and
    ''' Close only releases the handle. True therefore reports only that the file existed and the
    ''' process was started.
    ''' </summary>
    Public Shared Function UnRegisterDLL(DLLFilePath As String, RunSilent As Boolean) As Boolean
        Try
            If System.IO.File.Exists(DLLFilePath) Then
                Dim Proc As Process = New Process
                With Proc
                    .StartInfo.FileName = "regsvr32.exe"
                    .StartInfo.UseShellExecute = False
                    If RunSilent = True Then
                        ' /u asks regsvr32 to unregister and /s keeps it silent; the path is
                        ' quoted as in RegisterDLL.
                        .StartInfo.Arguments = "" & Chr(34) & DLLFilePath & Chr(34) & " /s /u"
                        .Start()
                        .Close()
                    Else
                        .StartInfo.Arguments = "" & Chr(34) & DLLFilePath & Chr(34) & " /u"
                        .Start()
                        .Close()
                    End If
                End With
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "Register:adxLoader.dll")
            Return False
        End Try
    End Function
	#Region "Process Helper Functions"

    ''' <summary>
    ''' Launches the file and reports whether a process with the file's base name is running one
    ''' second later; for example, C:\Tools\app.exe is checked as app. Launch errors are swallowed,
    ''' and a missing file skips the launch but still runs the check, so True can also come from an
    ''' instance that was already running.
    ''' </summary>
    Public Shared Function StartProcess(sProcessFileName As String) As Boolean

        Try
            If System.IO.File.Exists(sProcessFileName) Then
               Dim psi As New ProcessStartInfo
                psi.FileName = sProcessFileName

                Dim oProcess As Process = Process.Start(psi)
                ' Close releases the handle only; the started process keeps running.
                If oProcess IsNot Nothing Then oProcess.Close()
                  
            End If
        Catch
        End Try
        ' The one-second pause gives the new process time to appear in the process list before
        ' IsRunning looks.
        System.Threading.Thread.Sleep(1000)
        Return Computer.IsRunning(JustFileNameNoExt(sProcessFileName))
    End Function

    ''' <summary>
    ''' Kills every process whose name matches sProcess, ignoring case; the name has no path or
    ''' extension, for example notepad. The result comes from IsRunning after a one-second wait, so
    ''' it is True when a match is still listed and False when none remain. An exception from any
    ''' Kill ends the loop silently and leaves later matches running.
    ''' </summary>
    Public Shared Function KillProcess(sProcess As String) As Boolean

        Try
            For Each p As Process In Process.GetProcesses
                If p.ProcessName.ToUpper() = sProcess.ToUpper() Then
                    p.Kill()
                End If
            Next
        Catch
        End Try

        System.Threading.Thread.Sleep(1000)
        Return Computer.IsRunning(sProcess)
    End Function

    ''' <summary>
    ''' Names are compared case-insensitively by upper-casing both sides, and ProcessName has no
    ''' extension, so pass app, not app.exe. Exceptions are rethrown to the caller.
    ''' </summary>
    Public Shared Function IsRunning(sProcess As String) As Boolean
        Try
            For Each p As Process In Process.GetProcesses
                If p.ProcessName.ToUpper() = sProcess.ToUpper() Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    #End Region

    ''' <summary>
    ''' A file counts as in use when it cannot be opened for read-write access while sharing read
    ''' and write with others. Any open failure counts, including access denied on a read-only file,
    ''' so True does not strictly mean another process holds it. A missing file gives False.
    ''' </summary>
    Public Shared Function FileInUse(fileName As String) As Boolean
        If Not System.IO.File.Exists(fileName) Then
            Return False
        End If

        Dim fstream As System.IO.FileStream = Nothing
        Try
            fstream = New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
            fstream.Close()
            ' Clearing the reference after a successful close keeps the Finally block from closing
            ' the stream a second time.
            fstream = Nothing
            Return False
        Catch
            Return True
        Finally
            If Not fstream Is Nothing Then
                fstream.Close()
                fstream.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' A Nothing path gives False. Any other string goes to DirectoryInfo, whose Exists is False
    ''' both for missing paths and for paths that name a file.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        If FolderPath IsNot Nothing Then
            Dim flder As New System.IO.DirectoryInfo(FolderPath)
            Return flder.Exists
        End If
        Return False
    End Function

    ''' <summary>
    ''' Recursively copies every file and subfolder of SourcePath into DestPath and returns False
    ''' only when the source folder is missing. Without Overwrite, files already present at the
    ''' destination are skipped without raising. All errors propagate to the caller.
    ''' </summary>
    Public Shared Function CopyDirectory(ByVal SourcePath As String, ByVal DestPath As String, Optional ByVal Overwrite As Boolean = False) As Boolean
        Try
            Dim SourceDir As New System.IO.DirectoryInfo(SourcePath)
            Dim DestDir As New System.IO.DirectoryInfo(DestPath)

            If SourceDir.Exists Then

                ' Check if the parent of the destination directory exists 
                '/If it doesn't, throw exception
                If Not DestDir.Parent.Exists Then
                    ' Only the top-level destination's parent must already exist, because in each
                    ' recursive call that parent is the folder created just before. For example,
                    ' copying C:\a to D:\backup\a needs D:\backup.
                    Throw New System.IO.DirectoryNotFoundException("Destination directory does not exist: " + DestDir.Parent.FullName)
                End If
                ' Creates directory in destination if not exists
                If Not DestDir.Exists Then
                    DestDir.Create()
                End If
                ' create all subdirectories and files
                Dim filefile As System.IO.FileInfo
                For Each filefile In SourceDir.GetFiles
                    If Overwrite Then
                        filefile.CopyTo(System.IO.Path.Combine(DestDir.FullName, filefile.Name), True)
                    Else
                        If Not System.IO.File.Exists(System.IO.Path.Combine(DestDir.FullName, filefile.Name)) Then
                            filefile.CopyTo(System.IO.Path.Combine(DestDir.FullName, filefile.Name), False)
                        End If
                    End If

                Next
                Dim subDir As System.IO.DirectoryInfo
                For Each subDir In SourceDir.GetDirectories
                    ' Each recursive call targets a same-named folder inside DestDir and passes
                    ' Overwrite on. Its Boolean result is not checked, since the subfolder was
                    ' just enumerated and so exists.
                    CopyDirectory(subDir.FullName, System.IO.Path.Combine(DestDir.FullName, subDir.Name), Overwrite)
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
    ''' Streams the input through a GZipStream into the output file in 10,000-byte chunks,
    ''' overwriting any existing output. The nested Using blocks dispose the GZipStream before the
    ''' output stream, so the final compressed data is written before the file closes.
    ''' </summary>
    Private Sub CompressFile(inputFileName As String, outputFileName As String)
        Try
            Using input As New System.IO.FileStream(inputFileName, System.IO.FileMode.Open)
                Using output As New System.IO.FileStream(outputFileName, System.IO.FileMode.Create)
                    Using gzStream As New System.IO.Compression.GZipStream(output, System.IO.Compression.CompressionMode.Compress)
                        Dim count As Integer = 0
                        Dim buffer(10000 - 1) As Byte
                        Do
                            count = input.Read(buffer, 0, 10000)
                            ' Read returns 0 only at end of input; a shorter positive count is
                            ' written as is, so partial reads are handled.
                            If count = 0 Then Exit Do
                            gzStream.Write(buffer, 0, count)
                        Loop
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''Will return the file name without an extension such as .bat 
    Public Shared Function JustFileNameNoExt(ByVal FullPath As String) As String
        ' Only the last extension is removed: C:\x\report.tar.gz gives report.tar.
        Return System.IO.Path.GetFileNameWithoutExtension(FullPath)
    End Function

    ''Will return just the extension of a file (fileName.txt) will return .txt
    Public Shared Function JustExtension(ByVal FullPath As String) As String
        Return System.IO.Path.GetExtension(FullPath)
    End Function

    ''Will return just the filename from a full path
    Public Shared Function JustFileName(ByVal FullPath As String) As String
        Return System.IO.Path.GetFileName(FullPath)
    End Function

    ''Will return the absolute full path
    Public Shared Function JustFullPath(ByVal FullPath As String) As String
        ' Relative input is resolved against the process's current directory.
        Return System.IO.Path.GetFullPath(FullPath)
    End Function

    ''Will return just the path root without the filename
    Public Shared Function JustPathRoot(ByVal FullPath As String) As String
        ' For C:\x\y.txt this gives C:\, and for a relative path such as x\y.txt it gives an empty
        ' string.
        Return System.IO.Path.GetPathRoot(FullPath)
    End Function

    ''Will return just the path of a full path and exclude the file name
    Public Shared Function JustPath(ByVal FullPath As String) As String
        ' For C:\x\y.txt this gives C:\x.
        Return System.IO.Path.GetDirectoryName(FullPath)
    End Function

    ''Will return The text of a file
    Public Shared Function GetTextFromFile(ByVal FullPath As String) As String
        Try
            ' StreamReader detects the encoding from a byte-order mark and otherwise reads UTF-8.
            ' Failures such as a missing file propagate to the caller.
            Using sReader As New System.IO.StreamReader(FullPath)
                Return sReader.ReadToEnd
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''Will write a string to a Full Path
    Public Shared Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String) As Boolean
        Dim bAns As Boolean = False
        Try
            ' StreamWriter creates or overwrites the file and writes UTF-8 without a byte-order
            ' mark.
            Using objReader As New System.IO.StreamWriter(FullPath)
                objReader.Write(strData)
            End Using
            bAns = True
        Catch Ex As Exception
            Throw Ex
        End Try
        ' Exceptions are rethrown, so whenever this line is reached the result is True.
        Return bAns

    End Function

    ''Will return the processor ID of this system.
    Public Shared Function GetProcessorId() As String
        Dim processorId As String = String.Empty
        Try
            ' Queries WMI's Win32_Processor class and keeps the ProcessorId of the last row
            ' returned, so with several processors only the last one's ID survives, and with no
            ' rows the result is empty. Any failure, including a null ProcessorId whose ToString
            ' throws, returns the fixed string in the Catch block instead.
            Dim win32Processor As New System.Management.SelectQuery("Win32_processor")
            Dim processorSearch As New System.Management.ManagementObjectSearcher(win32Processor)
            Dim mo As System.Management.ManagementObject
            Using results As System.Management.ManagementObjectCollection = processorSearch.Get()
                For Each mo In results
                    processorId = mo("processorId").ToString()
                    mo.Dispose()
                Next
            End Using
            processorSearch.Dispose()
        Catch ex As Exception
            Return "BFEBFBFF00000F47"
        End Try

        Return processorId.ToString
    End Function


End Class
