Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The view options dialog (frmDesigner) on the sample database's contacts: a column chosen on its
''' Columns tab and saved is written to the view's current column layout, and a designer opened
''' later over a grid whose contact columns are hidden reads that layout back when the column set
''' is chosen.
''' </summary>
Public Class DesignerTests

    Friend Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return DirectCast(Parent.Controls.Find(Name, True)(0), T)
    End Function

    Friend Shared Function Designer(ByVal App As Act.UI.ActApplication, ByVal Grid As Janus.Windows.GridEX.GridEX, ByVal Prefs As Preferences_Impact, ByVal PrefsView As Preferences_View) As frmDesigner
        Return New frmDesigner(App, App.ActFramework, Grid, New DevExpress.XtraCharts.ChartControl, New DevExpress.XtraPivotGrid.PivotGridControl, ACTData.ACTTableName.Contacts, "CONTACT", Nothing, Nothing, Nothing, New ArrayList, Prefs, PrefsView, GallanexEnumorators.EntityViewMode.List, GallanexEnumorators.EntityTabMode.None, Nothing, False, Nothing)
    End Function

    <Fact>
    Public Sub DesignerSavesAColumnLayoutAndReadsItBack()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(DesignerTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            Dim Prefs As New Preferences_Impact(Folder, "", "Sample")
            Prefs.SharedPreferences = False
            Dim PrefsView As New Preferences_View(Folder, "", "Sample", "CONTACT", False, "")

            Dim Grid As New Janus.Windows.GridEX.GridEX
            Grid.RootTable = New Janus.Windows.GridEX.GridEXTable
            Using Form As frmDesigner = Designer(App, Grid, Prefs, PrefsView)
                Form.Show()
                ' Offer the contact fields, choose E-mail and save.
                Find(Of CheckBox)(Form, "chkShowContactColumns").Checked = True
                Dim Avail As ListBox = Find(Of ListBox)(Form, "lbAvail")
                Dim Offered As New List(Of String)
                For Each Item As Object In Avail.Items
                    Offered.Add(Avail.GetItemText(Item))
                Next
                Avail.SelectedIndex = Offered.IndexOf("E-mail")
                Find(Of Button)(Form, "uiBtnAdd").PerformClick()
                Find(Of Button)(Form, "uiBtnSave").PerformClick()
                Assert.Equal(DialogResult.OK, Form.DialogResult)
                Assert.True(Form.IsDisposed)  ' saved, the dialog closed
            End Using
            Dim LayoutName As String = Prefs.CurrentGridExLayoutFileName("CONTACT", "ListView")
            Dim Saved As String = Prefs.PreferenceFolderLocal("CONTACT") & LayoutName
            Assert.True(IO.File.Exists(Saved), Saved)

            ' Another column set is current; choosing the saved one loads it into the view's grid (its
            ' contact columns, hidden at first).
            Prefs.CurrentGridExLayoutFileName("CONTACT", "ListView") = "Other.layout"
            Dim Grid2 As New Janus.Windows.GridEX.GridEX
            Grid2.RootTable = New Janus.Windows.GridEX.GridEXTable
            Contacts.AddColumnsFromFieldDescriptors(App.ActFramework, Grid2, False, False, True)
            Assert.False(Grid2.RootTable.Columns("CONTACT E-mail").Visible)
            Using Form As frmDesigner = Designer(App, Grid2, Prefs, PrefsView)
                Form.Show()
                Dim Sets As ListBox = Find(Of ListBox)(Form, "lstColumnSets")
                Sets.SelectedIndex = Sets.FindStringExact(LayoutName)
            End Using
            Assert.True(Grid2.RootTable.Columns("CONTACT E-mail").Visible)
        Finally
            App.Close()
            If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
