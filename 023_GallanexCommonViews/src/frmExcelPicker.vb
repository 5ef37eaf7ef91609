' Loads the first table of an Excel workbook into a filterable grid and lets the user pick one row
' by double-clicking it. The constructor stores the path and fills the grid at once, so load
' errors appear as a message box during construction. Callers read the choice through
' GetSelectedRow once the dialog returns OK.
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Public Class frmExcelPicker

    Public Function GetSelectedRow() As Janus.Windows.GridEX.GridEXRow
        ' Maps the first selected item's Position onto the data rows, so at least one item must be
        ' selected, which the double-click handlers check before returning OK.
        Return Me.GridEX.GetDataRows()(Me.GridEX.SelectedItems(0).Position)
    End Function
    Dim ExcelFileName As String
    Public Sub New(ByVal ExcelFileName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = "Excel Picker"
        ' Add any initialization after the InitializeComponent() call.
        Me.ExcelFileName = ExcelFileName
        PopuplateFromExcel()
    End Sub
    Private Sub PopuplateFromExcel()
        Try
            Dim ds As DataSet = Nothing
            ' The extension test ignores case. "Book.xlsx" fails the ".XLS" test and takes the
            ' XLSX branch, and any other extension falls back to the XLS reader.
            If Me.ExcelFileName.ToUpper.EndsWith(".XLS") Then
                ds = DataManager.getDataFromXLS(Me.ExcelFileName)
            ElseIf Me.ExcelFileName.ToUpper.EndsWith(".XLSX") Then
                ds = DataManager.getDataFromXLSX(Me.ExcelFileName, True)
            Else
                ds = DataManager.getDataFromXLS(Me.ExcelFileName)
            End If
            GridExFunctions.GridExSetDefaultStyleAbout(Me.GridEX)
            ' Only the first table is shown.
            Me.GridEX.DataSource = ds.Tables(0)
            Me.GridEX.RetrieveStructure()
            Me.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
            Me.GridEX.FilterRowUpdateDelay = 1000
            Me.GridEX.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
            ' A column named "Contact" is hidden only when the sheet has one.
            If Me.GridEX.RootTable.Columns("Contact") IsNot Nothing Then
                Me.GridEX.RootTable.Columns("Contact").Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GridEX_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX.DoubleClick
        If Me.GridEX.SelectedItems.Count > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the DoubleClick handler, so either event closes the dialog with OK only when a row
    ''' is selected.
    ''' </summary>
    Private Sub GridEX_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX.MouseDoubleClick
        If Me.GridEX.SelectedItems.Count > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
