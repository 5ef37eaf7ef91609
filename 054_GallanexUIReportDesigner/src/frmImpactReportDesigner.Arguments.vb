' Written: no folder holds the designer's command-line handling. Its callers start it as
' <host folder>\Plugins\Gallanex.UI.ReportDesigner.exe with "report file" "parameters" "connection"
' (DocEngine's Reports, its ProcessStart run modes) or with "autorun file" "connection" (Reporting's
' Report.AutoRunExternal, which waits for it to end).
Imports System.IO
Imports Gallanex.Common.Utilities

Partial Public Class frmImpactReportDesigner

    ' The report or autorun file the program was started on (empty: none), and which of the two it is.
    Private StartFile As String = String.Empty
    Private StartAutoRun As Boolean = False

    ''' <summary>
    ''' Takes the connection the program was started with as a log-on would: the database file and its
    ''' name, the user, the reports folder (the one the file is in) and the user's role; then the list
    ''' shows that folder's reports.
    ''' </summary>
    Private Sub ReadArguments(ByVal Arguments As IList(Of String))
        Try
            If Arguments.Count < 2 Then Exit Sub
            StartFile = Arguments(0)
            StartAutoRun = (Arguments.Count = 2)
            Dim Connection As New System.Data.Common.DbConnectionStringBuilder
            Connection.ConnectionString = Arguments(Arguments.Count - 1)
            CurrentConnectionString = Arguments(Arguments.Count - 1)
            If Connection.ContainsKey("Data Source") Then CurrentPadFile = Connection("Data Source").ToString
            If Connection.ContainsKey("User ID") Then CurrentUserName = Connection("User ID").ToString
            CurrentDatabase = Path.GetFileNameWithoutExtension(CurrentPadFile)
            CurrentReportsFolder = Path.GetDirectoryName(StartFile) & "\"
            CurrentSecurityRole = Gallanex.Common.Reporting.Data.GetMyRecordRole(CurrentConnectionString, CurrentDatabase)
        Catch ex As Exception
            LogError.Write(ex, "ReadArguments")
        End Try
        If IsLoggedOn Then LoadPreferences()
    End Sub

    ''' <summary>
    ''' Once the window shows: a report file opens in the designer; an autorun file (a report's .Auto
    ''' settings) runs as Report.AutoRun runs it, and the program ends.
    ''' </summary>
    Private Sub frmImpactReportDesigner_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If StartFile = String.Empty OrElse Not File.Exists(StartFile) Then Exit Sub
            If Not StartAutoRun Then
                OpenRepxFile(StartFile, False)
                Exit Sub
            End If
            Dim Parameters As New Gallanex.Common.Reporting.AutoRunParameters()
            Parameters.ReadXml(StartFile)
            Dim AutoRunRow As DataRow = Parameters.Tables(0).Rows(0)
            Gallanex.Common.Reporting.Report.AutoRun(CurrentConnectionString, New Gallanex.Common.Reporting.ReportLogFile(AutoRunRow("ReportXfile"), True, True), AutoRunRow, Me.ProductMode, False, String.Empty, Nothing, CurrentPadFile, AutoRunRow("username").ToString, AutoRunRow("pw").ToString)
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "frmImpactReportDesigner_Shown")
        End Try
    End Sub

End Class
