' Wraps operating-system chores as shared helpers: registering COM libraries through regsvr32;
' starting, killing and finding processes by name; probing files and folders; copying directory
' trees; splitting paths; whole-file text I/O; and reading a processor id through WMI.
' StartProcess and KillProcess both wait one second and then report through IsRunning. IsRunning
' matches on the process name without its extension, so StartProcess first reduces its path with
' JustFileNameNoExt. The helpers keep no state between calls. Some swallow exceptions and return a
' status, the registration pair logs them, and the rest rethrow.
Imports System.Management
Imports System.Drawing.Drawing2D
Imports System.IO.Compression
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms

Public Class Computer
    ''' <summary>
    ''' True only when regsvr32, awaited, exits with 0, that is when registration succeeded. A
    ''' missing file returns False without launching. /s suppresses regsvr32's dialogs.
    ''' </summary>
    Public Shared Function RegisterDLL(ByVal DLLFilePath As String, ByVal RunSilent As Boolean) As Boolean
        Try
            If System.IO.File.Exists(DLLFilePath) Then
                Dim oProc As New System.Diagnostics.Process
                oProc.StartInfo.FileName = "regsvr32.exe"
                oProc.StartInfo.UseShellExecute = False
                If RunSilent Then
                    ' Quotes the path so that spaces in it stay a single argument for regsvr32.
                    oProc.StartInfo.Arguments = Chr(34) & DLLFilePath & Chr(34) & " /s"
                    oProc.Start()
                    oProc.WaitForExit()
                    RegisterDLL = (oProc.ExitCode = 0)
                    oProc.Close()
                Else
                    oProc.StartInfo.Arguments = Chr(34) & DLLFilePath & Chr(34)
                    oProc.Start()
                    oProc.WaitForExit()
                    RegisterDLL = (oProc.ExitCode = 0)
                    oProc.Close()
                End If
                Return RegisterDLL
            Else
                Return False
            End If

        Catch ex As Exception
            ' Any launch or file failure is logged with a fixed context string and falls through
            ' to return False.
            LogError.Write(ex, "Register:adxLoader.dll")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' As RegisterDLL, /u unregistering, but regsvr32 is not awaited: True means it was launched.
    ''' </summary>
    Public Shared Function UnRegisterDLL(ByVal DLLFilePath As String, ByVal RunSilent As Boolean) As Boolean
        Try
            If System.IO.File.Exists(DLLFilePath) Then
                Dim oProc As New System.Diagnostics.Process
                oProc.StartInfo.FileName = "regsvr32.exe"
                oProc.StartInfo.UseShellExecute = False
                If RunSilent Then
                    oProc.StartInfo.Arguments = Chr(34) & DLLFilePath & Chr(34) & " /s /u"
                    oProc.Start()
                    ' Close only releases this handle; the unregister keeps running on its own,
                    ' and its outcome is never checked.
                    oProc.Close()
                Else
                    oProc.StartInfo.Arguments = Chr(34) & DLLFilePath & Chr(34) & " /u"
                    oProc.Start()
                    oProc.Close()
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
    ''' Returns True when a process with the file's base name is running one second after the launch
    ''' attempt. A missing file or a failed start is not reported directly, so a copy that was
    ''' already running still yields True.
    ''' </summary>
    Public Shared Function StartProcess(ByVal sProcessFileName As String) As Boolean
        Dim objProcess As System.Diagnostics.Process
        Dim objStartInfo As System.Diagnostics.ProcessStartInfo
        Try

            If System.IO.File.Exists(sProcessFileName) Then
                ' Prepare the process and its start info
                objStartInfo = New System.Diagnostics.ProcessStartInfo

                objStartInfo.FileName = sProcessFileName

                ' Start the process and wait for
                objProcess = System.Diagnostics.Process.Start(objStartInfo)
                ' Process.Start can return Nothing when no new process is started, so Close runs
                ' only on a real handle; closing the handle does not stop the process.
                If objProcess IsNot Nothing Then
                    objProcess.Close()
                End If

            End If
        Catch
        End Try
        System.Threading.Thread.Sleep(1000)
        Return IsRunning(JustFileNameNoExt(sProcessFileName))
    End Function

    ''' <summary>
    ''' Kills every process whose name matches case-insensitively, then after one second returns
    ''' whether any match is still running, so False means success. An exception ends the loop and
    ''' leaves the remaining matches alive.
    ''' </summary>
    Public Shared Function KillProcess(ByVal sProcess As String) As Boolean
        Try
            Dim MyProcesses() As System.Diagnostics.Process
            MyProcesses = System.Diagnostics.Process.GetProcesses
            For Each process As System.Diagnostics.Process In MyProcesses
                If process.ProcessName.ToUpper = sProcess.ToUpper Then
                    process.Kill()
                End If
            Next
        Catch
        End Try
        System.Threading.Thread.Sleep(1000)
        Return IsRunning(sProcess)
    End Function

    ''' <summary>
    ''' The ToUpper comparison makes the match case-insensitive. ProcessName carries no extension,
    ''' so pass "app", not "app.exe".
    ''' </summary>
    Public Shared Function IsRunning(ByVal sProcess As String) As Boolean
        Try
            Dim MyProcesses() As System.Diagnostics.Process
            MyProcesses = System.Diagnostics.Process.GetProcesses
            For Each process As System.Diagnostics.Process In MyProcesses
                If process.ProcessName.ToUpper = sProcess.ToUpper Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Treats the file as in use when it cannot be opened for read-write while sharing read and
    ''' write. Any exception counts as in use, including denied permission or a read-only file.
    ''' </summary>
    Public Shared Function FileInUse(ByVal fileName As String) As Boolean
        Dim fs As FileStream = Nothing
        If Not File.Exists(fileName) Then
            ' doesnt exist, therefore not in use.
            Return False
        End If

        Try
            fs = New FileStream(fileName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
            fs.Close()
            fs = Nothing
            Return False
        Catch ex As Exception
            Return True
        Finally
            ' A live stream reaches this point only when the constructor succeeded but Close
            ' threw; the normal path sets fs to Nothing first.
            If fs IsNot Nothing Then
                fs.Close()
                fs.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Nothing returns False, while an empty or invalid path throws from DirectoryInfo.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        If FolderPath IsNot Nothing Then
            Dim dir As System.IO.DirectoryInfo
            dir = New System.IO.DirectoryInfo(FolderPath)
            Return dir.Exists
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Copies the files, then recurses into each subfolder, creating destination folders as needed.
    ''' Without Overwrite, an existing destination file is skipped rather than replaced. Returns
    ''' False only when the top source folder is missing; results of the recursive calls are ignored
    ''' and errors are rethrown.
    ''' </summary>
    Public Shared Function CopyDirectory(ByVal SourcePath As String,
                                  ByVal DestPath As String,
                                  Optional ByVal Overwrite As Boolean = False) As Boolean
        Dim SourceDir As System.IO.DirectoryInfo
        Dim DestDir As System.IO.DirectoryInfo

        SourceDir = New System.IO.DirectoryInfo(SourcePath)
        DestDir = New System.IO.DirectoryInfo(DestPath)

        Try
            If SourceDir.Exists Then
                ' Only the destination's parent must exist, since one missing level is created
                ' below. During recursion the parent is always the folder just created or
                ' confirmed.
                If Not DestDir.Parent.Exists Then
                    Throw New System.IO.DirectoryNotFoundException(
                    "Destination directory does not exist: " & DestDir.Parent.FullName)
                End If

                If Not DestDir.Exists Then
                    DestDir.Create()
                End If

                For Each fileItem As System.IO.FileInfo In SourceDir.GetFiles
                    If Overwrite Then
                        fileItem.CopyTo(System.IO.Path.Combine(DestDir.FullName, fileItem.Name), True)
                    Else
                        If System.IO.File.Exists(
                        System.IO.Path.Combine(DestDir.FullName, fileItem.Name)) = False Then
                            fileItem.CopyTo(System.IO.Path.Combine(DestDir.FullName, fileItem.Name), False)
                        End If
                    End If
                Next

                For Each dirItem As System.IO.DirectoryInfo In SourceDir.GetDirectories
                    CopyDirectory(dirItem.FullName, System.IO.Path.Combine(DestDir.FullName, dirItem.Name), Overwrite)
                Next
                Return True
            Else
                Return False
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Streams the input into a gzip file in 10000-byte chunks, overwriting any existing output.
    ''' The nested Using blocks dispose the GZipStream before the output file, so the compressed
    ''' tail is written before the file closes.
    ''' </summary>
    Private Sub CompressFile(ByVal inputFileName As String, ByVal outputFileName As String)
        Try
            Using inputFileStream As New FileStream(inputFileName, FileMode.Open)
                Using outputFileStream As New FileStream(outputFileName, FileMode.Create)
                    Using zip As New GZipStream(outputFileStream, CompressionMode.Compress)
                        Dim bytes As Integer = 0
                        Dim buffer As Byte() = New Byte(9999) {}
                        Do
                            bytes = inputFileStream.Read(buffer, 0, 10000)
                            ' Read returns 0 only at end of file; shorter positive reads are still
                            ' written with their actual byte count.
                            If bytes = 0 Then
                                Exit Do
                            End If
                            zip.Write(buffer, 0, bytes)
                        Loop
                    End Using
                End Using
            End Using


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Shared Function JustFileNameNoExt(ByVal FullPath As String) As String
        Return Path.GetFileNameWithoutExtension(FullPath)
    End Function
    Public Shared Function JustExtension(ByVal FullPath As String) As String
        Return Path.GetExtension(FullPath)
    End Function

    Public Shared Function JustFileName(ByVal FullPath As String) As String
        'JUSTFNAME(<cPathFileName>)
        'Purpose This function extracts the file name from cPathFileName. The 
        '        file extension is included. cPathName is the full path and file name.
        'Example ? JUSTFNAME("C:\S2M\SALES\REORD.DBF")   REORD.DBF
        Return Path.GetFileName(FullPath)
    End Function

    ''' <summary>
    ''' Resolves a relative path against the current working directory.
    ''' </summary>
    Public Shared Function JustFullPath(ByVal FullPath As String) As String
        Return Path.GetFullPath(FullPath)
    End Function

    Public Shared Function JustPathRoot(ByVal FullPath As String) As String
        Return Path.GetPathRoot(FullPath)
    End Function

    Public Shared Function JustPath(ByVal FullPath As String) As String
        'JUSTPATH(<cPathFileName>)
        'Purpose This function extracts the path from cPathFileName. 
        '        The path does not end with a backlash.
        'Example ? JUSTPATH("C:\S2M\SALES\REORD.DBF")   C:\S2M\SALES
        Return Path.GetDirectoryName(FullPath)
    End Function

    ''' <summary>
    ''' Reads the whole file, detecting encoding from a byte order mark and otherwise assuming
    ''' UTF-8.
    ''' </summary>
    Public Shared Function GetTextFromFile(ByVal FullPath As String) As String
        Try

            Using sr As New System.IO.StreamReader(FullPath)
                Return sr.ReadToEnd()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Creates or overwrites the file as UTF-8, and either returns True or throws; it never returns
    ''' False.
    ''' </summary>
    Public Shared Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String) As Boolean
        Dim bAns As Boolean = False
        Try
            Using objReader As New System.IO.StreamWriter(FullPath)
                objReader.Write(strData)
            End Using
            bAns = True
        Catch Ex As Exception
            Throw Ex
        End Try
        Return bAns
    End Function
    ''' <summary>
    ''' Queries every Win32_Processor instance; when there are several, the last one's processorId
    ''' wins. Any failure, including a missing property, returns a fixed fallback string, and the
    ''' searcher is disposed in every case.
    ''' </summary>
    Public Shared Function GetProcessorId() As String
        Dim strProcessorId As String = String.Empty
        Dim query As SelectQuery = New SelectQuery("Win32_processor")
        Dim search As ManagementObjectSearcher = New ManagementObjectSearcher(query)
        Dim info As ManagementObject

        Try
            Using results As ManagementObjectCollection = search.Get()
                For Each info In results
                    Try
                        strProcessorId = info("processorId").ToString()
                    Finally
                        ' Each ManagementObject is disposed as soon as its id is read, even if
                        ' reading it throws.
                        info.Dispose()
                    End Try
                Next
            End Using

        Catch ex As Exception
            Return "BFEBFBFF00000F47"
        Finally
            search.Dispose()
        End Try

        Return strProcessorId
    End Function
End Class
