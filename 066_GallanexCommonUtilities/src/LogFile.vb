' Writes timestamped lines to a text log for each DLL, kept in a LogFiles folder under the support
' folder of the preference path. Marker files in the support folder decide what is written. The
' constructor builds the log path, creates the folder, can delete the old log, and sets the trace
' level. Write passes lines on to WriteOut only when that level is non-zero, while Record writes
' at any level. Each write opens, flushes and closes its own StreamWriter.
Imports System.IO

Public Class LogFile

    ''' <summary>
    ''' Path of this DLL's log file; it stays Nothing when the constructor returns early.
    ''' </summary>
    Private FileName As String
    Private DLLName As String
    Private lAppend As Boolean

    ''' <summary>
    ''' At zero, Write produces nothing. It becomes 1 only if DisplayErrors.txt exists when the
    ''' object is constructed.
    ''' </summary>
    Private LogTraceLevel As Integer = 0

    ''' <summary>
    ''' Path of the LogTrace.txt marker file. If building the path throws, this is an empty string,
    ''' and File.Exists reports False for it.
    ''' </summary>
    Private ReadOnly Property LogTraceFileName As String
        Get
            Try
                LogTraceFileName = GallanexEnumorators.GetPreferencePath() & GallanexEnumorators.SlashFolderSeprator & GallanexEnumorators.GallanexSupportFolder & GallanexEnumorators.SlashFolderSeprator & "LogTrace.txt"
            Catch ex As Exception
                Dim b As String = ""
                LogTraceFileName = ""
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Passes True for CreateNewLogFile, so this overload deletes any earlier log for the DLL and
    ''' does not check LogTrace.txt.
    ''' </summary>
    Public Sub New(blnAppend As Boolean, DLLName As String)
        Me.New(blnAppend, True, DLLName)
    End Sub

    Public Sub New(blnAppend As Boolean, CreateNewLogFile As Boolean, DLLName As String)

        Try
            ' When no new log is requested and LogTrace.txt is missing, construction ends here
            ' with FileName unset. Write then does nothing, and Record fails inside its own Try.
            If (CreateNewLogFile = False) Then
                If System.IO.File.Exists(LogTraceFileName) = False Then
                    LogTraceLevel = 0
                    Return
                End If
            End If

            Me.DLLName = DLLName
            FileName = GallanexEnumorators.GetPreferencePath() & GallanexEnumorators.SlashFolderSeprator & GallanexEnumorators.GallanexSupportFolder & GallanexEnumorators.SlashFolderSeprator & "LogFiles" & GallanexEnumorators.SlashFolderSeprator & "LogFile." & Me.DLLName & ".txt"

            If System.IO.Directory.Exists(GallanexEnumorators.GetPreferencePath() & GallanexEnumorators.SlashFolderSeprator & GallanexEnumorators.GallanexSupportFolder & GallanexEnumorators.SlashFolderSeprator & "LogFiles" & GallanexEnumorators.SlashFolderSeprator) = False Then
                System.IO.Directory.CreateDirectory(GallanexEnumorators.GetPreferencePath() & GallanexEnumorators.SlashFolderSeprator & GallanexEnumorators.GallanexSupportFolder & GallanexEnumorators.SlashFolderSeprator & "LogFiles" & GallanexEnumorators.SlashFolderSeprator)
            End If
            lAppend = blnAppend

            ' Deleting here means the first write of this instance starts a fresh file.
            If (CreateNewLogFile = True) Then
                If File.Exists(FileName) Then
                    File.Delete(FileName)
                End If
            End If

            Dim DisplayErrorFile As String = GallanexEnumorators.GetPreferencePath() & GallanexEnumorators.SlashFolderSeprator & GallanexEnumorators.GallanexSupportFolder & GallanexEnumorators.SlashFolderSeprator & "DisplayErrors.txt"
            If System.IO.File.Exists(DisplayErrorFile) Then
                LogTraceLevel = 1
            End If

        Catch ex As Exception
            LogError.Write(ex, "New Logfile")
        End Try
    End Sub


    Public Sub Close()

        Try
        Catch ex As Exception
            Dim strErr As String = ""
        End Try

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub Write(ByVal CommandString As String)
        Try
            If (LogTraceLevel = 0) Then Exit Sub
            WriteOut(CommandString)
        Catch ex As Exception
            Dim strErr As String = ""
        End Try
    End Sub
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub WriteOut(ByVal CommandString As String)
        Dim oFileWriter As StreamWriter
        ' If lAppend is False, each call opens the file for overwrite, so the file keeps only the
        ' latest line.
        oFileWriter = New StreamWriter(FileName, lAppend)
        If Not oFileWriter Is Nothing Then
            Dim lineWrite As String = (Now.ToString() & " - Message: " & CommandString)
            oFileWriter.WriteLine(lineWrite)
            oFileWriter.Flush()
            oFileWriter.Close()
        End If
        oFileWriter = Nothing
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Public Sub Record(ByVal CommandString As String)
        Try
            Dim oFileWriter As StreamWriter
            ' Record does not check LogTraceLevel, so it writes whenever FileName is set. It also
            ' omits the "Message:" label that WriteOut adds.
            oFileWriter = New StreamWriter(FileName, lAppend)
            If Not oFileWriter Is Nothing Then
                oFileWriter.WriteLine(Now.ToString() & " - " & CommandString)
                oFileWriter.Flush()
                oFileWriter.Close()
            End If
        Catch ex As Exception
            Dim strErr As String = ""
        End Try
    End Sub
End Class
