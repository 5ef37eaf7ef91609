Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The views' dialogs after the mends of issue 77: the next-number picker.
''' </summary>
Public Class DialogMends77Tests

    ''' <summary>
    ''' In the next-number picker opened with no current opportunity, the default "&lt;&lt;Company&gt;&gt;" row,
    ''' whose number could not be computed, is not selected, while a plain series still is (its error was dropped
    ''' and its empty number was returned).
    ''' </summary>
    <Fact>
    Public Sub ARowWhoseNumberFailedIsNotSelected()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "next-" & Guid.NewGuid().ToString("N"))
        Using Picker As New frmNextNumber(Nothing, Nothing, Nothing, New Gallanex.Common.Classes.Preferences_OpportunityList(Folder, Folder))
            Picker.Show()
            Dim Grid As Janus.Windows.GridEX.GridEX = DesignerTests.Find(Of Janus.Windows.GridEX.GridEX)(Picker, "GridEX1")
            Dim SelectButton As Button = DesignerTests.Find(Of Button)(Picker, "uiBtnSelect")
            Dim RowOf = Function(Last As String) Enumerable.Range(0, Grid.RowCount).First(Function(i) Grid.GetRow(i).DataRow("LastNumber").ToString() = Last)
            Grid.Row = RowOf("<<Company>>")
            SelectButton.PerformClick()
            Assert.NotEqual(DialogResult.OK, Picker.DialogResult)
            Grid.Row = RowOf("INV-" & Now.Year.ToString() & "-1233")
            SelectButton.PerformClick()
            Assert.Equal(DialogResult.OK, Picker.DialogResult)
        End Using
    End Sub

End Class
