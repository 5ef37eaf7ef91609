Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports ObjectNamed = Gallanex.Common.Utilities.Objects.ObjectNamed
Imports Xunit

Public Class ReportWizardTests

    ''' <summary>
    ''' The report wizard as the report designer opens it (on the Contact table): the user picks the
    ''' stepped 1-to-many type, adds History under Contact, chooses a field of each table on their pages
    ''' and names the report; the designer then creates the report from the wizard's answers. The
    ''' report file holds both tables, History linked to Contact by CONTACTID with its chosen field.
    ''' ACT_COLUMNS is read through OLE DB, which Mono lacks: the lists it would fill are filled as it would.
    ''' </summary>
    <Fact>
    Public Sub WizardCreatesAReportOfTheChosenTablesAndFields()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "wizard-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Using wizard As New Gallanex.UI.ReportDesigner.frmWizard("Contact", "", "ActDemo", "", folder, "Alex Reed", Nothing)
            wizard.Show()
            Dim tables As ListBox = Find(Of ListBox)(wizard, "lstParentTable")
            tables.Items.AddRange(New Object() {"CONTACT", "HISTORY", "NOTE"})
            tables.SelectedItem = "CONTACT"
            Find(Of Janus.Windows.GridEX.GridEX)(wizard, "GridExReportTypes").Row = 2
            Application.DoEvents()

            Dim available As TreeView = Find(Of TreeView)(wizard, "lstChildrenAvailable")
            available.SelectedNode = available.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "HISTORY")
            Find(Of TreeView)(wizard, "lstChildrenSelected").SelectedNode = Find(Of TreeView)(wizard, "lstChildrenSelected").Nodes(0)
            Click(wizard, "uiBtnAdd")

            Click(wizard, "uiBtnNext")
            Click(wizard, "uiBtnNext")
            ChooseField(wizard, "lbAvailParentFields", "uibtnAdd_Parent", "CONTACT", "Contact")
            Click(wizard, "uiBtnNext")
            ChooseField(wizard, "lbAvailChild1Fields", "uibtnAdd_child1", "REGARDING", "Regarding")
            Click(wizard, "uiBtnNext")
            Find(Of TextBox)(wizard, "txtReportName").Text = "Contacts and history"
            Click(wizard, "uiBtnNext")
            Assert.True(Find(Of Button)(wizard, "uiBtnFinish").Enabled)

            ' What the designer does when the wizard finishes (frmImpactReportDesigner.ReportWizard).
            Report.CreateReport("", wizard.getReportType, wizard.getScriptLanguage, wizard.getLandscape, wizard.getReportStyle, wizard.getTableInformation, "ActDemo", wizard.getReportNameandPath, wizard.getDescription, wizard.getAuthor, wizard.getSecurity, wizard.getCategory, wizard.getCascade, wizard.getMultiColumnMode, wizard.getMultiColumnLayout, wizard.getMultiColumnCount, wizard.getMultiColumnWidth, wizard.getMultiColumnSpacing, wizard.GetApplyOddEvenStyle)

            Dim created As New XtraReportACT()
            created.LoadLayout(folder & "Contacts and history.repx")
            Dim records As String() = created.ReportDataSet.Split(TableInfoClass.delimiterTable)
            Assert.Equal(2, records.Length)
            Dim main As New TableInfoClass(records(0))
            Dim history As New TableInfoClass(records(1))
            Assert.Equal({"CONTACT", "CONTACT"}, {main.TableName, main.Columns})
            Assert.Equal({"HISTORY", "CONTACT", "CONTACTID", "REGARDING"}, {history.TableName, history.TableNameParent, history.RelationColumn, history.Columns})
        End Using
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' The wizard opened on the sample database (the connection a log-on gives) lists its tables and, for the table
    ''' chosen, that table's fields, both read from ACT_COLUMNS through ACT!'s OLE DB provider.
    ''' </summary>
    <Fact>
    Public Sub WizardListsTheDatabasesTablesAndFields()
        Dim data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ReportWizardTests).Assembly.Location), "sample.xml"), data)
        Dim framework As New Act.Framework.ActFramework
        framework.LogOn(data, "Alex Reed", "")
        Using wizard As New Gallanex.UI.ReportDesigner.frmWizard("Contact", data, framework.CurrentDatabase, framework.CurrentACTOLEDB2, Path.GetTempPath(), "Alex Reed", Nothing)
            wizard.Show()
            Dim tables As ListBox = Find(Of ListBox)(wizard, "lstParentTable")
            Assert.Contains("CONTACT", tables.Items.Cast(Of Object).Select(Function(t) t.ToString()))
            Assert.Contains("HISTORY", tables.Items.Cast(Of Object).Select(Function(t) t.ToString()))
            tables.SelectedItem = tables.Items.Cast(Of Object).First(Function(t) t.ToString() = "CONTACT")
            Find(Of Janus.Windows.GridEX.GridEX)(wizard, "GridExReportTypes").Row = 2
            Click(wizard, "uiBtnNext")
            Click(wizard, "uiBtnNext")
            Dim fields As ListBox = Find(Of ListBox)(wizard, "lbAvailParentFields")
            Assert.Contains("BUSINESS_CITY", fields.Items.Cast(Of ObjectNamed).Select(Function(f) f.Value.ToString()))
        End Using
    End Sub

    ''' <summary>A field of the table's columns, as ACT_COLUMNS lists them, chosen with the page's add button.</summary>
    Private Shared Sub ChooseField(ByVal wizard As Form, ByVal list As String, ByVal button As String, ByVal column As String, ByVal display As String)
        Dim fields As ListBox = Find(Of ListBox)(wizard, list)
        fields.Items.Add(New ObjectNamed(column, display))
        fields.SelectedIndex = 0
        Click(wizard, button)
    End Sub

    Private Shared Sub Click(ByVal wizard As Form, ByVal button As String)
        Find(Of Button)(wizard, button).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal wizard As Form, ByVal name As String) As T
        Return CType(wizard.Controls.Find(name, True).Single(), T)
    End Function
End Class
