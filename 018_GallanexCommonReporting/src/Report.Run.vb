' Report.RunReport, joined from 019's copy of Report (the seven-argument form that DocEngine's Reports and
' frmReportDesigner call) and 046's (the six-argument form of usrViewReports and the report designer program);
' 018's frmRun takes the user's role also as the role that may change the criteria.
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms

Partial Public Class Report

    Public Shared Sub RunReport(ByVal CurrentConnectionString As String, ByVal CurrentDatabase As String, ByVal ReportNameandPath As String, ByVal CurrentUserSecurityRole As Data.SecurityRoles, ByVal ProductMode As Utilities.GallanexEnumorators.ProductMode, ByVal OwnerForm As Windows.Forms.Form)
        RunReport(CurrentConnectionString, CurrentDatabase, ReportNameandPath, CurrentUserSecurityRole, ProductMode, OwnerForm, String.Empty)
    End Sub

    Public Shared Sub RunReport(ByVal CurrentConnectionString As String,
                                ByVal CurrentDatabase As String,
                                ByVal ReportNameandPath As String,
                                ByVal CurrentUserSecurityRole As Data.SecurityRoles,
                                ByVal ProductMode As GallanexEnumorators.ProductMode,
                                ByVal OwnerForm As System.Windows.Forms.Form,
                                ByVal SQLString As String)
        ' Opens the report in a modal frmRun if the file exists and the form reports it can run.
        ' Errors are logged, not thrown.
        Try
            If IO.File.Exists(ReportNameandPath) Then
                Using ir As New frmRun(CurrentConnectionString, CurrentDatabase, ReportNameandPath, CurrentUserSecurityRole, CurrentUserSecurityRole, ProductMode, SQLString)
                    ' Tells the run form it was opened from the designer.
                    If TypeOf OwnerForm Is frmReportDesigner Then ir.RanFromDesigner = True
                    If ir.CanRun Then ir.ShowDialog()
                End Using
                GC.Collect()
            Else
                Throw New Exception("File does not exists: " & ReportNameandPath)
            End If

        Catch ex As Exception
            ' Only this load failure prompts the user; every error, this one included, is then
            ' logged.
            If ex.Message.StartsWith("Could not load file or assembly 'ActiveDatabaseSoftware.ActiveQueryBuilder, Version=1.17.8.380") Then
                Dim s As String = "Act! uses an older version of some 3rd party files. To run these reports close act! and copy these two files from the 'plugins' folder into the 'tools' folder."
                s &= vbCr
                s &= vbCr
                s &= "ActiveDatabaseSoftware.ActiveQueryBuilder.dll" & vbCr
                s &= "ActiveDatabaseSoftware.OLEDBMetadataProvider.dll"
                s &= vbCr
                s &= vbCr
                s &= "Folder Location = " & Application.StartupPath & "\plugins\"
                s &= vbCr
                s &= vbCr
                s &= vbCr
                s &= "Close act and open the folder now?"


                ' Answering Yes opens the plugins folder and kills this process at once, without
                ' closing forms or saving anything.
                If MessageBox.Show(s, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(Application.StartupPath & "\plugins\")
                    MessageBox.Show("Remember to copy from the 'plugins' to the 'tools' folder.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Process.GetCurrentProcess.Kill()
                End If
            End If
            LogError.Write(ex, "RunReport: " & ReportNameandPath)
        End Try
    End Sub

End Class
