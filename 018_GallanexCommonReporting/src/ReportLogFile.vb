' Keeps a timestamped text log for a report run, one line per entry. The constructor picks the
' path: LogFile.ReportRunner.txt in the support folder under AppData when no name is given,
' otherwise a .logfile beside the given file. A trial write tests that location, and if no file
' exists afterwards the AppData path is used instead. Write then opens, appends to and closes the
' file on each call, so no handle stays open between calls, and Open hands the path to
' Process.Start. Failures are passed to LogError.Write, not thrown.
Imports Gallanex.Common.utilities
Public Class ReportLogFile

    Dim FileName As String
    Dim DLLName As String
    Public Sub New(autoFileName As String, blnAppend As Boolean, CreateNewLogFile As Boolean)
        Try
            DLLName = DLLName
            ' Comparing with String.Empty also matches Nothing in VB, so a missing name takes the
            ' AppData path as well.
            If autoFileName = String.Empty Then
                FileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & GallanexEnumorators.GallanexSupportFolder & "LogFile.ReportRunner.txt"
            Else
                ' If building the name throws, FileName stays Nothing, so the trial write fails
                ' and File.Exists returns False, and the fallback below applies.
                Try
                    FileName = utilities.Computer.JustPath(autoFileName) & "\" & utilities.Computer.JustFileNameNoExt(autoFileName) & ".logfile"
                Catch ex As Exception
                    'Just use LogFile.ReportRunner.txt in the AppData directory
                End Try
            End If
            Dim lrdr As System.IO.StreamWriter
            Try
                ' This trial write shows whether the chosen location is writable. Its errors are
                ' swallowed so that the File.Exists check alone decides the fallback. blnAppend
                ' decides only whether it starts the file afresh; every Write adds its line.
                lrdr = New System.IO.StreamWriter(FileName, blnAppend)
                If Not lrdr Is Nothing Then
                    lrdr.WriteLine(Now.ToString & ": Log File CReated")
                    lrdr.Flush()
                    lrdr.Close()
                End If
                lrdr = Nothing
            Catch ex As Exception

            End Try

            ' The fallback path is not test-written; only its folder is made, so the first Write
            ' can create the file there.
            If Not IO.File.Exists(FileName) Then
                FileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & GallanexEnumorators.GallanexSupportFolder & "LogFile.ReportRunner.txt"
                If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & GallanexEnumorators.GallanexSupportFolder) Then
                    IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & GallanexEnumorators.GallanexSupportFolder)
                End If
            End If
            ' Deleting after the trial write discards that line, so the Write below starts the
            ' file afresh.
            If CreateNewLogFile Then
                If IO.File.Exists(FileName) Then
                    IO.File.Delete(FileName)
                End If
            End If
            Write("Log file created")
        Catch ex As Exception
            LogError.Write(ex, "New Logfile")
        End Try
    End Sub

    Public Sub Close()
        Try

        Catch ex As Exception
            LogError.Write(ex, "Close Logfile")
        End Try
    End Sub
    <DebuggerStepThrough>
    Public Sub Write(CommandString As String)
        Try
            Dim lrdr As System.IO.StreamWriter
            ' The file is opened per call and the line added to its end.
            lrdr = New System.IO.StreamWriter(FileName, True)
            If Not lrdr Is Nothing Then
                Dim ls As String
                ls = Now.ToString & ": " & CommandString
                lrdr.WriteLine(ls)
                lrdr.Flush()
                lrdr.Close()
            End If
            lrdr = Nothing
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "Write Logfile")
        End Try
    End Sub
    <DebuggerStepThrough>
    Public Sub Open()
        Try
            Process.Start(FileName)
        Catch ex As Exception
            LogError.Write(ex, "Open Logfile")
        End Try
    End Sub
End Class
