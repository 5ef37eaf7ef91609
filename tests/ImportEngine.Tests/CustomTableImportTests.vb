Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DevComponents.DotNetBar
Imports Gallanex.Common.ImportEngine

Public Class CustomTableImportTests

    ''' <summary>
    ''' A CSV file with Contact and Note columns through the import wizard into contacts and the Stickies table, made as
    ''' SmartNotes' Enable Notes Now makes it (from its template, whose fields keep no alias): the wizard offers the table's
    ''' Note field by its alias, the display name, and each new Stickies record holds its line's note.
    ''' </summary>
    <Fact>
    Public Sub CsvNoteColumnImportsIntoStickies()
        Dim Data As String = Host.SampleCopy()
        Dim Template As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin", "Plugins", "Gallanex Computing", "CustomViewTemplates", "Views", "Stickies.zip"))
        Dim Csv As String = Path.Combine(Path.GetDirectoryName(Data), "notes.csv")
        File.WriteAllText(Csv, "Contact,Note" & vbCrLf & "Jo Banks,Call back in May" & vbCrLf & "Kim Lowe,Sent the price list" & vbCrLf)
        Using App As New Act.UI.ActApplication
            App.Logon(Data, "Alex Reed", "")
            Dim Parents As Act.Framework.CustomEntities.ParentEntity = Act.Framework.CustomEntities.ParentEntity.Contact Or Act.Framework.CustomEntities.ParentEntity.Company Or Act.Framework.CustomEntities.ParentEntity.Group Or Act.Framework.CustomEntities.ParentEntity.Opportunity
            Assert.True(Gallanex.Common.Classes.CustomSubEntity.ImportCustomTableSettings(App.ActFramework, "Stickies", "Stickies", "Stickies table to track manual notes.", Parents, True, Path.GetDirectoryName(Data), Template, String.Empty, True, True, True, True, True, True, True, True, True, True, True))

            Dim Wizard As Form = CType(Activator.CreateInstance(GetType(frmImporter), App.ActFramework, Nothing), Form)
            Wizard.Show()
            CType(Wizard, frmImporter).LoadCSVFile(Csv)
            Dim Tables As ComboBox = CType(Host.Find(Wizard, "cboACTTableName"), ComboBox)
            Tables.SelectedIndex = Tables.FindStringExact("Contact")
            Dim CustomTables As ComboBox = CType(Host.Find(Wizard, "cboCustomTableNames"), ComboBox)
            CustomTables.SelectedIndex = CustomTables.FindStringExact("Stickies")
            Dim Steps As Wizard = CType(Host.Find(Wizard, "ImportWizard"), Wizard)
            Steps.SelectedPage = CType(Host.Find(Wizard, "wizTables"), WizardPage)
            Steps.NavigateNext()

            Dim Grid As DataGridView = CType(Host.Find(Wizard, "DataGridView1"), DataGridView)
            Dim Map = Grid.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) R.Cells("Table Name").Value & "/" & R.Cells("Table Fields").Value).ToArray()
            Assert.Equal({"Contact/Contact", "Stickies/Note"}, Map)
            Grid.Rows(0).Cells("Key").Value = True

            Host.OnWindows("MessageBox", DialogResult.Yes, "MessageBox", DialogResult.OK)
            Steps.ClickFinish()
            Dim Until As Date = Now.AddSeconds(20)
            While Wizard.Visible AndAlso Now < Until
                Host.Pump(100)
            End While
            Assert.False(Wizard.Visible)
        End Using

        Dim Saved As New DataSet
        Saved.ReadXml(Data)
        For Each Line As String() In {New String() {"Jo Banks", "Call back in May"}, New String() {"Kim Lowe", "Sent the price list"}}
            Dim Contact As String = CStr(Saved.Tables("Contact").Select("FullName = '" & Line(0) & "'").Single()("ID"))
            Dim Note As DataRow = Saved.Tables("Stickies").Rows.Cast(Of DataRow).Single(Function(R) CStr(R("ContactIDs")).Contains(Contact))
            Assert.Equal(Line(1), Note("Note"))
        Next
    End Sub

End Class
