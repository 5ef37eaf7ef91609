Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports DevComponents.DotNetBar
Imports Gallanex.Common.ImportEngine

Public Class ImporterTests

    ''' <summary>
    ''' Imports the CSV text through the import wizard into the ACT! table given, with a custom table ORDERS of that
    ''' parent, the first column the key; returns the saved data.
    ''' </summary>
    Private Shared Function Import(ByVal Table As String, ByVal Parent As Integer, ByVal Lines As String) As DataSet
        Dim Data As String = ImportWizardTests.DataWithCustomTable(Parent)
        Dim Csv As String = Path.Combine(Path.GetDirectoryName(Data), "ids.csv")
        File.WriteAllText(Csv, Lines)
        Using App As New Act.UI.ActApplication
            App.Logon(Data, "Alex Reed", "")
            Dim Wizard As Form = CType(Activator.CreateInstance(GetType(frmImporter), App.ActFramework, Nothing), Form)
            Wizard.Show()
            CType(Wizard, frmImporter).LoadCSVFile(Csv)
            Dim Tables As ComboBox = CType(Host.Find(Wizard, "cboACTTableName"), ComboBox)
            Tables.SelectedIndex = Tables.FindStringExact(Table)
            Dim CustomTables As ComboBox = CType(Host.Find(Wizard, "cboCustomTableNames"), ComboBox)
            CustomTables.SelectedIndex = CustomTables.FindStringExact("ORDERS")
            Dim Steps As Wizard = CType(Host.Find(Wizard, "ImportWizard"), Wizard)
            Steps.SelectedPage = CType(Host.Find(Wizard, "wizTables"), WizardPage)
            Steps.NavigateNext()

            Dim Grid As DataGridView = CType(Host.Find(Wizard, "DataGridView1"), DataGridView)
            Assert.Equal(Table.ToUpper & "ID", Grid.Rows(0).Cells("Table Fields").Value)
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
        Return Saved
    End Function

    ''' <summary>
    ''' A contact ID that names no contact: the row becomes a new contact (the lookup's empty result was indexed, which
    ''' ended the whole import).
    ''' </summary>
    <Fact>
    Public Sub UnknownContactIdImportsAsNewContact()
        Dim Saved As DataSet = Import("Contact", 1, "CONTACTID,Contact,Phone" & vbCrLf & Guid.NewGuid().ToString() & ",Jo Banks,555-0301" & vbCrLf)
        Assert.Equal("555-0301", Saved.Tables("Contact").Select("FullName = 'Jo Banks'").Single()("BUSINESS_PHONE"))
    End Sub

    ''' <summary>
    ''' A blank group ID: the row becomes a new group (New Guid threw on it, which ended the whole import).
    ''' </summary>
    <Fact>
    Public Sub BlankGroupIdImportsAsNewGroup()
        Dim Saved As DataSet = Import("Group", 2, "GROUPID,Group Name" & vbCrLf & ",Suppliers" & vbCrLf)
        Assert.Single(Saved.Tables("Group").Select("Name = 'Suppliers'"))
    End Sub

    ''' <summary>
    ''' A line with fewer fields than the header: the columns after its last field stay empty (each took the last field's
    ''' value).
    ''' </summary>
    <Fact>
    Public Sub ShortLineLeavesLaterColumnsEmpty()
        Dim Saved As DataSet = Import("Contact", 1, "CONTACTID,Contact,Phone" & vbCrLf & Guid.NewGuid().ToString() & ",Jo Banks" & vbCrLf)
        Assert.Equal("", Saved.Tables("Contact").Select("FullName = 'Jo Banks'").Single()("BUSINESS_PHONE").ToString())
    End Sub

End Class
