' Shared helpers for a Windows Forms program: Colors lightens colours and converts them to and
' from "R,G,B" text, while Computer gathers process, file, folder, path, e-mail and machine
' utilities. StartProcess and KillProcess both pause one second and then ask IsRunning, which
' matches process names without extension, so StartProcess first reduces its path with
' JustFileNameNoExt. SetMobileDialog finds its top panel through the recursive FindControl. Some
' methods log caught exceptions through LogError.Write and return a fallback, others rethrow or
' discard them, so each caller must know which it is calling.
Imports System.IO
Imports System.Management
Imports System.IO.Compression

Public Class Colors

    ''' <summary>
    ''' Adds the same share of 255 to each channel, capped at 255, and keeps alpha; a negative
    ''' amount darkens, with IIf holding each channel at 0 or above. Example: R=100, amount 0.2
    ''' gives 100 + 51 = 151. On an exception the input colour comes back unchanged.
    ''' </summary>
    Public Shared Function Lighten(inColor As Color, inAmount As Double) As Color
        Dim result As Color
        Try
            Dim A As Integer = CInt(Math.Min(255, inColor.R + 255 * inAmount))
            Dim B As Integer = CInt(Math.Min(255, inColor.G + 255 * inAmount))
            Dim C As Integer = CInt(Math.Min(255, inColor.B + 255 * inAmount))
            result = Color.FromArgb(inColor.A, CType(IIf(A > 0, A, 0), Integer), CType(IIf(B > 0, B, 0), Integer), CType(IIf(C > 0, C, 0), Integer))
        Catch ex As Exception
            LogError.Write(ex, "BaseControl:Lighten")
            result = inColor
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Only a wrong part count or a part that fails Int32.TryParse returns White; TryParse accepts
    ''' surrounding spaces, so "10, 20, 30" parses, and the range of each value is left to
    ''' Color.FromArgb.
    ''' </summary>
    Public Shared Function ColorFromString(colorString As String) As Color
        Dim rgbValues As String() = colorString.Split(","c)
        If rgbValues.Length = 3 Then
            Dim r, g, b As Integer
            If Int32.TryParse(rgbValues(0), r) AndAlso Int32.TryParse(rgbValues(1), g) AndAlso Int32.TryParse(rgbValues(2), b) Then
                Return Color.FromArgb(r, g, b)
            End If
        End If
        Return Color.White ' Default color if parsing fails
    End Function

    ''' <summary>
    ''' Writes the format ColorFromString reads, without alpha, so a round trip always comes back
    ''' opaque.
    ''' </summary>
    Public Shared Function ColorToString(color As Color) As String
        Return color.R.ToString() & "," & color.G.ToString() & "," & color.B.ToString()
    End Function

End Class

Public Class Computer

    ''' <summary>
    ''' Needs a whole argument exactly equal to "Mobile=True", in that case, as a plain string
    ''' comparison.
    ''' </summary>
    Public Shared Function isMobile() As Boolean
        For Each arg As String In System.Environment.GetCommandLineArgs()
            If arg = "Mobile=True" Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The form ends up 100 pixels lower and 100 pixels shorter than the given area, leaving a top
    ''' band free. Example: location (0,0), size 800x600 gives a form at (0,100) sized 800x500. The
    ''' panel is shown only if found, and True is returned in every case.
    ''' </summary>
    Public Shared Function SetMobileDialog(frm As System.Windows.Forms.Form, location As System.Drawing.Point, appSize As System.Drawing.Size) As Boolean

        Dim FormMargin_TM As Integer = 100

        Dim Ctl As Control = FindControl("pnlTopMobile", frm)
        If Ctl IsNot Nothing Then
            Ctl.Visible = True
            Ctl.BringToFront()
        End If


        frm.Text = String.Empty
        frm.ControlBox = False
        frm.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        frm.StartPosition = Windows.Forms.FormStartPosition.Manual
        frm.Size = New System.Drawing.Size(appSize.Width, appSize.Height - FormMargin_TM)
        frm.Location = New System.Drawing.Point(location.X, location.Y + FormMargin_TM)

        Return True

    End Function

    ''' <summary>
    ''' Depth-first and case-insensitive: each child is compared, then searched into before the next
    ''' sibling, so a deep match under an earlier child wins over a later sibling. Nothing comes
    ''' back for a Nothing start, no match, or any exception.
    ''' </summary>
    Public Shared Function FindControl(ControlName As String, CurrentControl As System.Windows.Forms.Control) As System.Windows.Forms.Control

        Try
            If CurrentControl Is Nothing Then
                Return Nothing
            End If
            For Each Ctl As Control In CurrentControl.Controls
                If Ctl.Name.ToUpper = ControlName.ToUpper Then
                    Return Ctl
                End If
                Ctl = FindControl(ControlName, Ctl)
                If Ctl IsNot Nothing Then
                    Return Ctl
                End If
            Next
        Catch ex As Exception
        End Try
        Return Nothing

    End Function

    ' Check email address with just local-part @ domain and a limit of letters
    '   email (string): address to check
    '   Max length (optional): maximum limit for email characters, default = 255
    '   IsRequired (optional): a response is required or not, default = TRUE
    ' Example:
    '   Dim blnOk As Boolean = ValidEmail(txtElectronicMailAddress.Text, MaxLength:=50)
    Public Shared Function ValidEmail(ByVal Value As String, Optional ByVal MaxLength As Integer = 255, Optional ByVal IsRequired As Boolean = True) As Boolean
        ' Make sure a value exists
        If Value Is Nothing OrElse Value.Length = 0 Then
            ' An empty or Nothing value is accepted only when the field is optional.
            Return Not IsRequired
        End If
        ' Make sure value does not exceed maximum letters that we want to allow
        If Value.Length > MaxLength Then
            Return False
        End If
        ' Test for invalid characters that we do not want to allow
        If Not System.Text.RegularExpressions.Regex.IsMatch(Value, "^[-A-Za-z0-9_@.]+$") Then
            Return False
        End If
        ' Local variables to cache:
        '   ndxAt (position of @ symbol)
        '   ndxDot (position of right-most period . symbol, _
        '       must be greater than @)
        Dim ndxAt As Integer = Value.IndexOf("@"c)
        If ndxAt <= 0 Or ndxAt >= Value.Length - 3 Then
            Return False
        End If
        ' Test for too many @ symbols
        If Value.IndexOf("@"c, ndxAt + 1) >= 0 Then
            Return False
        End If
        ' Test for invalid position of period .
        Dim ndxDot As Integer = Value.LastIndexOf("."c)
        If ndxDot < 0 Or ndxDot <= ndxAt + 1 Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Waits for regsvr32 and gives True only when it exits with 0, that is when registration
    ''' succeeded. /s suppresses its message boxes. A missing file or any exception gives False.
    ''' </summary>
    Public Shared Function RegisterDLL(DLLFilePath As String, RunSilent As Boolean) As Boolean
        Try

            If File.Exists(DLLFilePath) = True Then
                Dim ServerProcess As New Process
                ServerProcess.StartInfo.FileName = "regsvr32.exe"
                ServerProcess.StartInfo.UseShellExecute = False
                If RunSilent Then
                    ' The path is quoted so a path with spaces reaches regsvr32 as one argument.
                    ServerProcess.StartInfo.Arguments = """" & DLLFilePath & """ /s"
                    ServerProcess.Start()
                    ServerProcess.WaitForExit()
                    RegisterDLL = (ServerProcess.ExitCode = 0)
                    ServerProcess.Close()
                Else
                    ServerProcess.StartInfo.Arguments = """" & DLLFilePath & """"
                    ServerProcess.Start()
                    ServerProcess.WaitForExit()
                    RegisterDLL = (ServerProcess.ExitCode = 0)
                    ServerProcess.Close()
                End If
                Return RegisterDLL
            Else
                Return False
            End If
        Catch ex As Exception
            ' After logging, control falls through to return False.
            LogError.Write(ex, "Register:RegisterDLL")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' As RegisterDLL, with /u to unregister, but regsvr32 is not awaited: True means it was launched.
    ''' </summary>
    Public Shared Function UnRegisterDLL(DLLFilePath As String, RunSilent As Boolean) As Boolean
        Try
            If File.Exists(DLLFilePath) = True Then
                Dim ServerProcess As New Process
                ServerProcess.StartInfo.FileName = "regsvr32.exe"
                ServerProcess.StartInfo.UseShellExecute = False
                If RunSilent Then
                    ServerProcess.StartInfo.Arguments = """" & DLLFilePath & """ /s /u"
                    ServerProcess.Start()
                    ' Close releases the handle without waiting, so no exit code is read and True
                    ' below means only that Start did not throw.
                    ServerProcess.Close()
                Else
                    ServerProcess.StartInfo.Arguments = """" & DLLFilePath & """ /u"
                    ServerProcess.Start()
                    ServerProcess.Close()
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
    ''' Launch errors are discarded, and the result comes from IsRunning alone, so True also follows
    ''' when a process of the same name was already running. Example: "C:\Tools\app.exe" is checked
    ''' as "app".
    ''' </summary>
    Public Shared Function StartProcess(sProcessFileName As String) As Boolean
        Try
            If File.Exists(sProcessFileName) Then
                Dim startInfo As New ProcessStartInfo
                startInfo.FileName = sProcessFileName
                Dim oProcess As Diagnostics.Process = Diagnostics.Process.Start(startInfo)
                If oProcess IsNot Nothing Then oProcess.Close()
            End If
        Catch
        End Try
        Threading.Thread.Sleep(1000)
        Return IsRunning(JustFileNameNoExt(sProcessFileName))
    End Function

    ''' <summary>
    ''' Kills every process whose name matches, in any case, without extension. Returns
    ''' True when a match is still running one second later.
    ''' </summary>
    Public Shared Function KillProcess(sProcess As String) As Boolean
        ' Names must be given without extension, e.g. "notepad". An exception from enumeration or
        ' any Kill ends the loop, leaving later matches untouched, and is discarded.
        Try
            For Each p As Process In Process.GetProcesses()
                If p.ProcessName.ToUpper = sProcess.ToUpper Then
                    p.Kill()
                End If
            Next
        Catch
        End Try
        Threading.Thread.Sleep(1000)
        Return IsRunning(sProcess)
    End Function

    ''' <summary>
    ''' Exact name comparison ignoring case; exceptions go back to the caller.
    ''' </summary>
    Public Shared Function IsRunning(sProcess As String) As Boolean
        Try
            For Each p As Process In Process.GetProcesses()
                If p.ProcessName.ToUpper = sProcess.ToUpper Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Opens for read and write while allowing others to share, so any failure to open, whether a
    ''' lock, a permission or a read-only file, reports True. A missing file reports False.
    ''' </summary>
    Public Shared Function FileInUse(ByVal fileName As String) As Boolean
        If Not File.Exists(fileName) Then Return False
        Dim fileStream As IO.FileStream = Nothing
        Try
            fileStream = New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
            fileStream.Close()
            fileStream = Nothing
            Return False
        Catch e As Exception
            Return True
        Finally
            If Not fileStream Is Nothing Then
                fileStream.Close()
                fileStream.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Nothing gives False, but an empty string still reaches DirectoryInfo, which throws for it.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean

        If FolderPath IsNot Nothing Then
            Dim di As DirectoryInfo
            di = New DirectoryInfo(FolderPath)
            Return (di.Exists)
        End If
        Return (False)

    End Function


    ''' <summary>
    ''' Copies files, then recurses into each subfolder. Without Overwrite an existing destination
    ''' file is skipped rather than raising. False comes back only when the top source is missing;
    ''' results of the recursive calls are not used, and exceptions propagate.
    ''' </summary>
    Public Shared Function CopyDirectory(ByVal SourcePath As String, ByVal DestPath As String, Optional Overwrite As Boolean = False) As Boolean

        Try

            Dim SourceDir As New DirectoryInfo(SourcePath)
            Dim DestDir As New DirectoryInfo(DestPath)

            ' the source directory must exist
            If SourceDir.Exists Then

                ' if destination SubDir's parent SubDir does not exist throw an exception
                If Not DestDir.Parent.Exists Then
                    Throw New DirectoryNotFoundException _
                        ("Destination directory does not exist: " & DestDir.Parent.FullName)
                End If

                If Not DestDir.Exists Then
                    DestDir.Create()
                End If

                'get the files in the source directory and copy to the destination directory
                For Each File As System.IO.FileInfo In SourceDir.GetFiles
                    If Overwrite Then
                        File.CopyTo(Path.Combine(DestDir.FullName, File.Name), True)
                    Else
                        ' if already there then skip
                        If Not System.IO.File.Exists(Path.Combine(DestDir.FullName, File.Name)) Then
                            File.CopyTo(Path.Combine(DestDir.FullName, File.Name), False)
                        End If
                    End If
                Next

                'recursively call this function to create all the subdirectories
                For Each SubDir As System.IO.DirectoryInfo In SourceDir.GetDirectories
                    ' Each child's parent is DestDir, which exists by now, so the parent check
                    ' passes at every level.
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
    ''' Private and not Shared, so only an instance of Computer can call it.
    ''' </summary>
    Private Sub CompressFile(ByVal inputFileName As String, ByVal outputFileName As String)
        Try
            Using inFileStream As FileStream = New FileStream(inputFileName, FileMode.Open)
                Using outFileStream As FileStream = New FileStream(outputFileName, FileMode.Create)
                    ' The Using blocks close innermost first, so the GZip stream writes its end
                    ' data into the file stream before that stream closes.
                    Using zipStream As New GZipStream(outFileStream, CompressionMode.Compress)
                        Dim byteCount As Integer = 0
                        ' The bound 9999 gives 10,000 bytes, matching the count passed to Read.
                        Dim buffer As Byte() = New Byte(9999) {}
                        While True
                            byteCount = inFileStream.Read(buffer, 0, 10000)

                            ' Read may return fewer bytes than asked before the end, so only
                            ' byteCount bytes are written, and 0 marks the end.
                            If byteCount = 0 Then Exit While
                            zipStream.Write(buffer, 0, byteCount)
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Thin wrappers over System.IO.Path; for "C:\a\b.txt" they give "b", ".txt", "b.txt", "C:\"
    ''' and "C:\a", and JustFullPath resolves a relative path against the current directory.
    ''' </summary>
    Public Shared Function JustFileNameNoExt(FullPath As String) As String
        Return System.IO.Path.GetFileNameWithoutExtension(FullPath)
    End Function

    Public Shared Function JustExtension(FullPath As String) As String
        Return System.IO.Path.GetExtension(FullPath)
    End Function

    Public Shared Function JustFileName(FullPath As String) As String
        Return System.IO.Path.GetFileName(FullPath)
    End Function

    Public Shared Function JustFullPath(FullPath As String) As String
        Return System.IO.Path.GetFullPath(FullPath)
    End Function

    Public Shared Function JustPathRoot(FullPath As String) As String
        Return System.IO.Path.GetPathRoot(FullPath)
    End Function

    Public Shared Function JustPath(FullPath As String) As String
        Return System.IO.Path.GetDirectoryName(FullPath)
    End Function

    Public Shared Function GetTextFromFile(FullPath As String) As String
        Try
            Using sr As New System.IO.StreamReader(FullPath)
                Return sr.ReadToEnd
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' StreamWriter replaces any existing file; the result is True or an exception, never False.
    ''' </summary>
    Public Shared Function SaveTextToFile(strData As String, FullPath As String) As Boolean
        Dim bAns As Boolean = False

        Try
            Using objReader As New System.IO.StreamWriter(FullPath)
                objReader.Write(strData)
            End Using
            bAns = True
        Catch ex As Exception
            Throw ex
        End Try
        Return bAns
    End Function

    ''' <summary>
    ''' A processor with no processorId value makes ToString throw, which lands in the fixed
    ''' fallback, while a query that enumerates nothing returns an empty string.
    ''' </summary>
    Public Shared Function GetProcessorId() As String
        ' Uses the WMIC in Win32 namespace to get the
        ' ProcessorId of the local machine

        Dim strProcessorId As String = String.Empty

        Try
            ' Get a query object that represents all of the
            ' processors on this computer
            Dim query As New SelectQuery("Win32_processor")

            ' Bind an object searcher to the query
            Dim search As New ManagementObjectSearcher(query)

            Dim info As ManagementObject
            ' Enumerate through each processor
            Using results As ManagementObjectCollection = search.Get()
                For Each info In results
                    ' Grab the processorId.
                    ' Note: with multiple processors the value
                    ' of the last one enumerated is kept
                    strProcessorId = info("processorId").ToString()
                    info.Dispose()
                Next info
            End Using
            search.Dispose()
        Catch ex As Exception
            ' Default ProcessId
            Return "BFEBFBFF00000F47"
        End Try

        Return strProcessorId

    End Function

End Class
