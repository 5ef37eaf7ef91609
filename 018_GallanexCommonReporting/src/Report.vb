' Runs report autoruns in one of two ways: it launches the report designer executable from the
' Plugins folder as a separate process and blocks until that process exits, or it forwards to a
' fuller AutoRun overload. The external route shows problems to the user in message boxes and
' returns False instead of throwing. Only errors raised outside the process start reach the
' caller. The AutoRun overloads shown add no logic of their own and fill the remaining parameters
' with empty strings and Nothing.
Option Explicit On
Option Strict On

Imports DevExpress.Printing.ExportHelpers
Imports System.Diagnostics
Imports System.Windows.Forms
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports System.IO
Imports System.Drawing.Printing
Imports DevExpress.Data.Printing
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraCharts.Printing
Imports System.Net.Mail
Imports System.Data.OleDb
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Reflection
Imports Gallanex.Common.Classes
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Localization
Imports System.Resources
Imports DevExpress.XtraPrinting.Preview
Imports ActiveDatabaseSoftware.ActiveQuery
Imports DevExpress.XtraReports.Serialization
Imports DevExpress.XtraReports.Native
Imports System.IO.Compression
Imports Gallanex.Common.Utilities.ProductVersionEnumorators



Partial Public Class Report
    ''' <summary>
    ''' Run report autorun
    ''' </summary>
    ''' <param name="AutoRunFile"></param>
    ''' <param name="DatabaseConnection"></param>
    ''' <returns></returns>
    Public Shared Function AutoRunExternal(AutoRunFile As String, DatabaseConnection As String) As Boolean
        ' Any exception from building the path or the start info passes on to the caller. The
        ' missing-executable and failed-start cases fall through without a Return, so the function
        ' yields Boolean's default, False.
        Try
            'Build arguments
            If File.Exists(Application.StartupPath + "\Plugins\Gallanex.UI.ReportDesigner.exe") Then

                'Run the report forms designer
                Dim startInfo As ProcessStartInfo = New ProcessStartInfo()
                startInfo.CreateNoWindow = False
                startInfo.UseShellExecute = False
                startInfo.FileName = Application.StartupPath + "\Plugins\Gallanex.UI.ReportDesigner.exe"
                startInfo.WindowStyle = ProcessWindowStyle.Hidden
                ' Each argument is wrapped in quotes so spaces survive argument splitting. For
                ' example, C:\Auto Run\r.xml and Server=x;Database=y become "C:\Auto Run\r.xml"
                ' "Server=x;Database=y".
                startInfo.Arguments = """" + AutoRunFile + """" + " " + """" + DatabaseConnection + """" 'Add arguments and if there is a space in the string in a parameter ensure it has double qoutes
                'Start the process
                Try
                    ' WaitForExit blocks the calling thread until the designer closes, so True
                    ' means the process ran to its end. The exit code is not read, so True is
                    ' returned whatever the designer's outcome.
                    Using [exit] As Process = Process.Start(startInfo)
                        [exit].WaitForExit()
                    End Using
                    Return True
                Catch
                    ' The caller receives False after this message is dismissed.
                    MessageBox.Show("Could not start process " + "\Plugins\Gallanex.UI.ReportDesigner.exe", "Error")
                End Try
            Else
                MessageBox.Show("DOCENGINE 1: The report engine is missing." + Constants.vbCr + Constants.vbCr + Application.StartupPath + "\Plugins\Gallanex.UI.ReportDesigner.exe" + Constants.vbCr + Constants.vbCr + "Please reinstall the software.", "impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Run report autorun
    ''' </summary>
    ''' <param name="Logger"></param>
    ''' <param name="AutoRunRow"></param>
    ''' <param name="ProductMode"></param>
    ''' <param name="TestMode"></param>
    ''' <param name="TestModeEmail"></param>
    ''' <returns></returns>
    Public Shared Function AutoRun(Logger As ReportLogFile, AutoRunRow As DataRow, ProductMode As ProductMode, TestMode As Boolean, TestModeEmail As String) As Boolean
        ' Passes an empty first string, no preview report and three empty strings to the
        ' ten-parameter overload.
        Return AutoRun(String.Empty, Logger, AutoRunRow, ProductMode, TestMode, TestModeEmail, Nothing, "", "", "")
    End Function

    ''' <summary>
    ''' Run report autorun
    ''' </summary>
    ''' <param name="Logger"></param>
    ''' <param name="AutoRunRow"></param>
    ''' <param name="ProductMode"></param>
    ''' <param name="TestMode"></param>
    ''' <param name="TestModeEmail"></param>
    ''' <returns></returns>
    Public Shared Function AutoRun(Logger As ReportLogFile, AutoRunRow As DataRow, ProductMode As ProductMode, TestMode As Boolean, TestModeEmail As String, PreviewReport As Gallanex.ReportDesigner.XtraReportACT) As Boolean
        ' Behaves like the shorter overload, except that the given PreviewReport is forwarded
        ' instead of Nothing.
        Return AutoRun(String.Empty, Logger, AutoRunRow, ProductMode, TestMode, TestModeEmail, PreviewReport, "", "", "")
    End Function


End Class
