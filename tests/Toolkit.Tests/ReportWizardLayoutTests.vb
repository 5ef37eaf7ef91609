Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Reporting
Imports ObjectNamed = Gallanex.Common.Utilities.Objects.ObjectNamed
Imports Xunit

Public Class ReportWizardLayoutTests

    ''' <summary>
    ''' A multi-column report made with the wizard, its columns filled down then across as the user chose
    ''' on the wizard's multi-column panel, is created with that layout (the wizard always answered
    ''' across then down).
    ''' </summary>
    <Fact>
    Public Sub MultiColumnReportTakesTheChosenLayout()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "wizard-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Using wizard As New Gallanex.UI.ReportDesigner.frmWizard("Contact", "", "ActDemo", "", folder, "Alex Reed", Nothing)
            wizard.Show()
            Dim tables As ListBox = Find(Of ListBox)(wizard, "lstParentTable")
            tables.Items.AddRange(New Object() {"CONTACT", "HISTORY"})
            tables.SelectedItem = "CONTACT"
            Find(Of Janus.Windows.GridEX.GridEX)(wizard, "GridExReportTypes").Row = 6
            Application.DoEvents()
            Find(Of ComboBox)(wizard, "cboMultiColumnMode").SelectedItem = MultiColumnMode.UseColumnCount
            Find(Of ComboBox)(wizard, "cboMultiColumnLayout").SelectedItem = ColumnLayout.DownThenAcross

            Click(wizard, "uiBtnNext")
            Click(wizard, "uiBtnNext")
            Dim fields As ListBox = Find(Of ListBox)(wizard, "lbAvailParentFields")
            fields.Items.Add(New ObjectNamed("CONTACT", "Contact"))
            fields.SelectedIndex = 0
            Click(wizard, "uibtnAdd_Parent")
            Click(wizard, "uiBtnNext")
            Find(Of TextBox)(wizard, "txtReportName").Text = "Contact columns"
            Click(wizard, "uiBtnNext")
            Assert.True(Find(Of Button)(wizard, "uiBtnFinish").Enabled)

            ' What the designer does when the wizard finishes (frmImpactReportDesigner.ReportWizard).
            Dim created As XtraReport = Report.CreateReport("", wizard.getReportType, wizard.getScriptLanguage, wizard.getLandscape, wizard.getReportStyle, wizard.getTableInformation, "ActDemo", wizard.getReportNameandPath, wizard.getDescription, wizard.getAuthor, wizard.getSecurity, wizard.getCategory, wizard.getCascade, wizard.getMultiColumnMode, wizard.getMultiColumnLayout, wizard.getMultiColumnCount, wizard.getMultiColumnWidth, wizard.getMultiColumnSpacing, wizard.GetApplyOddEvenStyle)

            Dim detail As DetailBand = created.Bands.OfType(Of DetailBand)().First()
            Assert.Equal(MultiColumnMode.UseColumnCount, detail.MultiColumn.Mode)
            Assert.Equal(ColumnLayout.DownThenAcross, detail.MultiColumn.Layout)
        End Using
        Directory.Delete(folder, True)
    End Sub

    Private Shared Sub Click(ByVal wizard As Form, ByVal button As String)
        Find(Of Button)(wizard, button).PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal wizard As Form, ByVal name As String) As T
        Return CType(wizard.Controls.Find(name, True).Single(), T)
    End Function
End Class
