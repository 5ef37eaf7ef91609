Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The settings window's OLE DB diagnostics (its Run button opens frmSQLOLEDBDiag, which runs at once): on the
''' sample database every check passes through ACT!'s OLE DB provider.
''' </summary>
Public Class OleDbDiagnosticsTests

    <Fact>
    Public Sub DiagnosticsPassOnTheSampleDatabase()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(OleDbDiagnosticsTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Dim Results As New List(Of String)
        ' At the closing message box the checks' results are noted, the box answered (No: no second run) and the window closed.
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(W) W.Visible AndAlso W.GetType().FullName.Contains("MessageBox")).ToList()
                                        F.DialogResult = DialogResult.No
                                        Dim Diag As frmSQLOLEDBDiag = Application.OpenForms.OfType(Of frmSQLOLEDBDiag)().First()
                                        Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(Diag.Controls.Find("GridEXViews", True)(0), Janus.Windows.GridEX.GridEX)
                                        Results.AddRange(Enumerable.Range(0, Grid.RowCount).Select(Function(I) CStr(Grid.GetRow(I).Cells("Connection").Value) & ":" & CStr(Grid.GetRow(I).Cells("ResultsCode").Value)))
                                        Diag.BeginInvoke(New Action(AddressOf Diag.Close))
                                    Next
                                End Sub
        Try
            Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
            Closer.Start()
            Using Diag As New frmSQLOLEDBDiag(App.ActFramework, Preferences, String.Empty)
                Diag.ShowDialog()
            End Using
        Finally
            Closer.Dispose()
            App.Close()
        End Try
        ' the database's connection, then a query of each record type's IDs
        Assert.EndsWith(" DB:1", Results(0))
        Assert.Equal({"Contacts:1", "Companies:1", "Groups:1", "Opportunities:1", "Activities:1", "Histories:1"}, Results.Skip(1).ToArray())
    End Sub

End Class
