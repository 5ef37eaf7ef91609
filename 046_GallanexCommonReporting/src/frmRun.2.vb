' Handles three events on the report run form. The first shows the report's query text in a
' dialog, and when no query string is set it builds a tagged text from the report's dataset
' description. The second copies the script parameter text into the report each time it changes.
' The third switches the ribbon to the preview page. The Report field must be assigned before any
' of these handlers fire.
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports System.Data.OleDb
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner

Partial Public Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Dim Report As XtraReportACT
    Friend WithEvents PrintRibbonController1 As DevExpress.XtraPrinting.Preview.PrintRibbonController


    Private Sub mnu_ShowQuery_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_ShowQuery.ItemClick
        Try
            Dim uiQueryStats As frmQueryStats
            Dim s As String = Report.QueryString
            ' With no query string, each table entry in ReportDataSet (split on
            ' TableInfoClass.delimiterTable) is parsed into its name, columns and filter string
            ' and wrapped in nested tags.
            If s = String.Empty Then
                ' Each line ends with vbCr followed by vbCrLf.
                s = "<DATASET>" & vbCr & vbCrLf

                For Each t As String In Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
                    s += "<DATATABLE>" & vbCr & vbCrLf
                    Dim ti As New TableInfoClass(t)
                    s += ti.TableName & vbCr & vbCrLf
                    s += "<DATACOLUMNS>" & vbCr & vbCrLf
                    s += ti.Columns & vbCr & vbCrLf
                    s += "</DATACOLUMNS>" & vbCr & vbCrLf
                    s += "<FILTERSTRING>" & vbCr & vbCrLf
                    s += ti.FilterString & vbCr & vbCrLf
                    s += "</FILTERSTRING>" & vbCr & vbCrLf
                    s += "</DATATABLE>" & vbCr & vbCrLf
                Next

                s += "</DATASET>" & vbCr & vbCrLf
            End If
            uiQueryStats = New frmQueryStats(s)
            Try
                ' The Finally block disposes the dialog even if ShowDialog throws.
                uiQueryStats.ShowDialog()
            Finally
                uiQueryStats.Dispose()
            End Try
        Catch ex As Exception
            ' Errors are logged, not shown to the user.
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "OnDocumentCreated")
        End Try
    End Sub

    Private Sub txtScriptParameters_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScriptParameters.TextChanged
        ' The report receives every edit as it happens, not only the final text.
        Me.Report.ScriptParameters = Me.txtScriptParameters.Text

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Me.PrintRibbonController1.RibbonControl.SelectedPage = Me.RibbonPagePreview

    End Sub

End Class
