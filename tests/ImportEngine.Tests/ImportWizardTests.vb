Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DevComponents.DotNetBar
Imports Gallanex.Common.ImportEngine

Public Class ImportWizardTests

    ''' <summary>The sample data with a custom table (ORDERS, attached to contacts or the parent given) that the wizard imports beside the records.</summary>
    Friend Shared Function DataWithCustomTable(Optional ByVal Parent As Integer = 1) As String
        Dim File As String = Host.SampleCopy()
        Dim Xml As String = IO.File.ReadAllText(File)
        Xml = Xml.Replace("</ActDatabase>",
            "  <CustomTable><ID>" & Guid.NewGuid().ToString() & "</ID><Name>ORDERS</Name><DisplayName>Orders</DisplayName><ParentEntity>" & Parent & "</ParentEntity></CustomTable>" & vbLf &
            "  <Field><ID>" & Guid.NewGuid().ToString() & "</ID><Table>ORDERS</Table><Column>Product</Column><DisplayName>Product</DisplayName><Alias>Product</Alias><DataType>Character</DataType></Field>" & vbLf &
            "</ActDatabase>")
        IO.File.WriteAllText(File, Xml)
        Return File
    End Function

    ''' <summary>
    ''' A CSV file through the import wizard (its file loader, table page, mapping grid and Finish) into contacts:
    ''' each line becomes a new contact with the mapped fields, with a record of the chosen custom table attached.
    ''' </summary>
    <Fact>
    Public Sub CsvFileImportsIntoNewContacts()
        Dim Data As String = DataWithCustomTable()
        Dim Before As New DataSet
        Before.ReadXml(Data)
        Dim Csv As String = Path.Combine(Path.GetDirectoryName(Data), "people.csv")
        File.WriteAllText(Csv, "Contact,Phone,E-mail" & vbCrLf & "Jo Banks,555-0301,jo@example.net" & vbCrLf & """Kim Lowe, Jr."",555-0302,kim@example.net" & vbCrLf)
        Using App As New Act.UI.ActApplication
            App.Logon(Data, "Alex Reed", "")
            Dim Wizard As Form = CType(Activator.CreateInstance(GetType(frmImporter), App.ActFramework, Nothing), Form)
            Wizard.Show()
            Dim Importer As frmImporter = CType(Wizard, frmImporter)
            Importer.LoadCSVFile(Csv)
            Dim Tables As ComboBox = CType(Host.Find(Wizard, "cboACTTableName"), ComboBox)
            Tables.SelectedIndex = Tables.FindStringExact("Contact")
            Dim CustomTables As ComboBox = CType(Host.Find(Wizard, "cboCustomTableNames"), ComboBox)
            CustomTables.SelectedIndex = CustomTables.FindStringExact("ORDERS")
            Dim Steps As Wizard = CType(Host.Find(Wizard, "ImportWizard"), Wizard)
            Steps.SelectedPage = CType(Host.Find(Wizard, "wizTables"), WizardPage)
            Steps.NavigateNext()

            ' The mapping grid has a row per CSV column; the contact name is the key.
            Dim Grid As DataGridView = CType(Host.Find(Wizard, "DataGridView1"), DataGridView)
            Assert.Equal(3, Grid.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
            For Each Row As DataGridViewRow In Grid.Rows
                If Row.IsNewRow Then Continue For
                Assert.Equal("Contact", Row.Cells("Table Name").Value)
                Assert.Equal(Row.Cells("Excel Fields").Value, Row.Cells("Table Fields").Value)
                Row.Cells("Key").Value = (CStr(Row.Cells("Excel Fields").Value) = "Contact")
            Next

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
        Dim Jo As DataRow = Saved.Tables("Contact").Select("FullName = 'Jo Banks'").Single()
        Assert.Equal("555-0301", Jo("BUSINESS_PHONE"))
        Assert.Equal("jo@example.net", Jo("BUSINESS_EMAIL"))
        Dim Kim As DataRow = Saved.Tables("Contact").Select("FullName = 'Kim Lowe, Jr.'").Single()
        Assert.Equal("555-0302", Kim("BUSINESS_PHONE"))
        Assert.Equal(Before.Tables("Contact").Rows.Count + 2, Saved.Tables("Contact").Rows.Count)
        Assert.Equal(2, Saved.Tables("ORDERS").Rows.Count)
        Assert.Contains(Saved.Tables("ORDERS").Rows.Cast(Of DataRow), Function(R) CStr(R("ContactIDs")).Contains(CStr(Jo("ID"))))
    End Sub

    ''' <summary>
    ''' A workbook (data/notes.xls) through the notes import wizard (its file loader, table page, mapping grid, Finish): each
    ''' row becomes a note of the contact its Contact column names (a contact not found is created). The wizard lists the
    ''' sheets through Excel and reads the chosen one through Jet's OLE DB provider.
    ''' </summary>
    <Fact>
    Public Sub SheetImportsIntoNotesOfContacts()
        Dim Data As String = Host.SampleCopy()
        Using App As New Act.UI.ActApplication
            App.Logon(Data, "Alex Reed", "")
            Dim Wizard As New frmImportNotes(App)
            Wizard.Show()
            Wizard.LoadExcelFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "notes.xls"))
            Assert.Equal("Notes", CType(Host.Find(Wizard, "cboSheetNames"), ComboBox).Text)
            Dim Tables As ComboBox = CType(Host.Find(Wizard, "cboACTTableName"), ComboBox)
            Tables.SelectedIndex = Tables.FindStringExact("Contact")
            Dim Steps As Wizard = CType(Host.Find(Wizard, "ImportWizard"), Wizard)
            Steps.SelectedPage = CType(Host.Find(Wizard, "wizTables"), WizardPage)
            Steps.NavigateNext()

            Dim Grid As DataGridView = CType(Host.Find(Wizard, "DataGridView1"), DataGridView)
            Dim Map = Grid.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) R.Cells("Table Name").Value & "/" & R.Cells("Table Fields").Value).ToArray()
            Assert.Equal({"Contact/Contact", "Notes/Note Text", "Notes/Display Date"}, Map)

            Host.OnWindows("MessageBox", DialogResult.OK)
            Steps.ClickFinish()
            Assert.False(Wizard.Visible)
        End Using

        Dim Saved As New DataSet
        Saved.ReadXml(Data)
        Dim Lee As String = CStr(Saved.Tables("Contact").Select("FullName = 'Lee Carter'").Single()("ID"))
        Dim Note As DataRow = Saved.Tables("Note").Select("ContactIDs = '" & Lee & "'").Single()
        Assert.Equal("Asked for a quote", Note("Text"))
        Assert.Equal(New Date(2024, 3, 5), CDate(Note("DisplayDate")).Date)
        Dim Kim As String = CStr(Saved.Tables("Contact").Select("FullName = 'Kim Lowe'").Single()("ID"))
        Assert.Equal("Sent samples", Saved.Tables("Note").Select("ContactIDs = '" & Kim & "'").Single()("Text"))
    End Sub

End Class
