Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Xunit

''' <summary>
''' Reports on the sample database through ACT!'s OLE DB provider (the logged-on framework's CurrentACTOLEDB2, as
''' the Reports view hands it on): a run from the Reports list previews the report's rows; the designer opens a
''' report with its query's columns; the report designer program logs on and lists the reports.
''' </summary>
Public Class ReportDataTests

    Friend Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ReportDataTests).Assembly.Location), "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Friend Shared Function NewReport(ByVal Framework As Act.Framework.ActFramework, ByVal Query As String) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "rr-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim File As String = Path.Combine(Folder, "Riverton.repx")
        Report.CreateReport(Framework.CurrentACTOLEDB2, ReportType.Table, "CONTACT", Query, Framework.CurrentDatabase, File, "", "Alex Reed", Data.SecurityRoles.AllUsers, "Sales", True)
        Return File
    End Function

    ''' <summary>
    ''' Acts once on the first shown window of the type named (polled on the UI thread, as a modal loop runs); a window the
    ''' action fails on is closed, so that its modal loop ends and the test fails instead of waiting.
    ''' </summary>
    Friend Shared Sub OnWindow(ByVal TypeName As String, ByVal Action As Action(Of Form))
        Dim T As New Timer With {.Interval = 150}
        Dim Started As Date = Now
        AddHandler T.Tick, Sub()
                               If Now > Started.AddSeconds(120) Then T.Stop() : Return
                               Dim F As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(W) W.Visible AndAlso W.GetType().Name = TypeName)
                               If F Is Nothing Then Return
                               T.Stop()
                               Try
                                   Action(F)
                               Catch ex As Exception
                                   F.Close()
                               End Try
                           End Sub
        T.Start()
    End Sub

    Private Shared Function Descendants(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(C) {C}.Concat(Descendants(C)))
    End Function

    Private Shared Function Find(ByVal Parent As Control, ByVal Name As String) As Control
        Return Parent.Controls.Find(Name, True).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Run from the Reports list (Report.RunReport with the framework's connection, as usrViewReports' Run does), the
    ''' report's window opens; its Print Preview page previews the sample contacts the report's query selects.
    ''' </summary>
    <Fact>
    Public Sub ReportRunPreviewsTheSampleRows()
        Assert.Equal({"Contact,BUSINESS_CITY", "Alex Reed,Springfield", "Dana Moss,Springfield", "Lee Carter,Riverton", "Pat Nguyen,Lakeside", "Sam Ortiz,Riverton"},
                     PreviewOf("SELECT CONTACT.CONTACT, CONTACT.BUSINESS_CITY FROM CONTACT ORDER BY CONTACT.CONTACT"))
    End Sub

    ''' <summary>
    ''' Runs a new report of the query given from the Reports list (Report.RunReport with the framework's connection, as
    ''' usrViewReports' Run does) and returns the rows of its Print Preview page, as CSV lines.
    ''' </summary>
    Friend Shared Function PreviewOf(ByVal Query As String) As String()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim File As String = NewReport(Framework, Query)
        Dim Preview As String = Path.Combine(Path.GetDirectoryName(File), "preview.csv")
        OnWindow("frmRun", Sub(F)
                               Dim Ribbon As Control = Find(F, "RibbonControl1")
                               Descendants(Ribbon).OfType(Of RadioButton)().First(Function(T) T.Text = "Print Preview").PerformClick()
                               Dim Control As DevExpress.XtraPrinting.Control.PrintControl = CType(Find(F, "PrintControl1"), DevExpress.XtraPrinting.Control.PrintControl)
                               Control.PrintingSystem.ExportToCsv(Preview, New DevExpress.XtraPrinting.CsvExportOptions())
                               F.Close()
                           End Sub)
        Report.RunReport(Framework.CurrentACTOLEDB2, Framework.CurrentDatabase, File, Data.SecurityRoles.Administrator, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Impact, Nothing)
        Return IO.File.ReadAllLines(Preview)
    End Function

    ''' <summary>The designer opens a report on the sample database: its data source holds the columns of its query.</summary>
    <Fact>
    Public Sub DesignerOpensAReportWithItsQueryColumns()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim File As String = NewReport(Framework, "SELECT CONTACT.CONTACT, CONTACT.BUSINESS_PHONE FROM CONTACT")
        Dim Saved As New XtraReportACT()
        Saved.LoadLayout(File)
        Saved.ReportPath = File
        Saved.CurrentConnectionString = Framework.CurrentACTOLEDB2
        Saved.CurrentDatabase = Framework.CurrentDatabase
        Using Designer As New frmReportDesigner(Saved, Data.SecurityRoles.Administrator, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Impact, False)
            Designer.Show()
            Dim Source As DataSet = CType(Saved.DataSource, DataSet)
            Assert.Equal({"Contact", "BUSINESS_PHONE"}, Source.Tables(0).Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' The report designer program logs on through its log-on window (as Log On does, behind its trial check) with ACT!'s
    ''' OLE DB provider: it takes the user's role from My Record (Administrator) and lists the reports of the database's
    ''' supplemental folder (the one its preferences name for the database).
    ''' </summary>
    <Fact>
    Public Sub ReportDesignerProgramLogsOnAndListsTheReports()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim DataFile As String = New System.Data.Common.DbConnectionStringBuilder() With {.ConnectionString = Framework.CurrentACTOLEDB2}("Data Source").ToString()
        Dim Supplemental As String = Path.Combine(Path.GetTempPath(), "sup-" & Guid.NewGuid().ToString("N")) & "\"
        Directory.CreateDirectory(Supplemental & "Gallanex\ReportsX")
        Report.CreateReport(Framework.CurrentACTOLEDB2, ReportType.Table, "CONTACT", "SELECT CONTACT.CONTACT FROM CONTACT", Framework.CurrentDatabase, Supplemental & "Gallanex\ReportsX\Contacts.repx", "", "Alex Reed", Data.SecurityRoles.AllUsers, "Sales", True)
        Using Designer As New Gallanex.UI.ReportDesigner.frmImpactReportDesigner()
            Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            Designer.GetType().GetMethod("LoadPreferences", Flags).Invoke(Designer, Nothing)
            ' The supplemental folder the user picked for the database (named "sample" in its file) before (the data file names no server).
            CType(Designer.GetType().GetField("PreferencesStandAlone", Flags).GetValue(Designer), Preferences_StandAlone).SetValue("SuppFolderPath.sample", Supplemental)
            OnWindow("frmLogin", Sub(F)
                                     Find(F, "UsernameTextBox").Text = "Alex Reed"
                                     CType(Find(F, "uiBtnOK"), Button).PerformClick()
                                 End Sub)
            Designer.GetType().GetMethod("ACTLogin", Flags).Invoke(Designer, {DataFile, ""})
            Assert.Equal(Data.SecurityRoles.Administrator, Designer.GetType().GetField("CurrentSecurityRole", Flags).GetValue(Designer))
            Dim Grid As Janus.Windows.GridEX.GridEX = CType(Find(Designer, "GridExReports"), Janus.Windows.GridEX.GridEX)
            Assert.Equal(1, Grid.RowCount)
        End Using
    End Sub

    ''' <summary>
    ''' The report designer program, logged on to the sample database through its log-on window (behind its trial check;
    ''' the database's name from its file, the reports folder in its supplemental files), makes a report with the wizard
    ''' its log-on offers on the empty reports folder (Contact, two of its fields): the .repx is written to the folder and
    ''' opens in the designer with those fields on it; Run on it previews the sample contacts. ACT! saved the database in
    ''' between, which keeps its name. The host logged on to the same file lists the report in its Reports view (the Impact
    ''' plug-in's usrViewReports, made as its Reports view handler makes it behind its licence check), and its Run previews
    ''' the sample contacts too: the workgroup's supplemental files are that database's supplemental folder.
    ''' </summary>
    <Fact>
    Public Sub WizardReportOpensWithItsFieldsAndRunsOnTheContacts()
        ImpactReportDesignerTests.WatchOpeningReportWindows()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "rw-" & Guid.NewGuid().ToString("N"))
        Dim DataFile As String = Path.Combine(Folder, "sample.xml")
        Directory.CreateDirectory(Path.Combine(Folder, "sample-database files"))
        Framework.Contacts.GetMyRecord().Update()
        File.Copy(New System.Data.Common.DbConnectionStringBuilder() With {.ConnectionString = Framework.CurrentACTOLEDB2}("Data Source").ToString(), DataFile)
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Using Designer As New Gallanex.UI.ReportDesigner.frmImpactReportDesigner()
            Dim Item As Func(Of String, DevExpress.XtraBars.BarItem) = Function(Name) CType(Designer.GetType().GetProperty(Name, Flags).GetValue(Designer), DevExpress.XtraBars.BarItem)
            OnWindow("frmLogin", Sub(F)
                                     Find(F, "UsernameTextBox").Text = "Alex Reed"
                                     CType(Find(F, "uiBtnOK"), Button).PerformClick()
                                 End Sub)
            ' The reports folder is empty: the log-on offers the wizard.
            OnWindow("MessageBoxForm", Sub(F) Descendants(F).OfType(Of Button)().First(Function(B) B.Text.Replace("&", "") = "Yes").PerformClick())
            OnWindow("frmWizard", Sub(F)
                                      CType(Find(F, "lstParentTable"), ListBox).SelectedItem = "CONTACT"
                                      CType(Find(F, "uiBtnNext"), Button).PerformClick()
                                      CType(Find(F, "uiBtnNext"), Button).PerformClick()
                                      Dim Fields As ListBox = CType(Find(F, "lbAvailParentFields"), ListBox)
                                      For Each Column As String In {"FULLNAME", "BUSINESS_CITY"}
                                          Fields.SelectedItem = Fields.Items.Cast(Of Gallanex.Common.Utilities.Objects.ObjectNamed).First(Function(O) O.Value.ToString() = Column)
                                          CType(Find(F, "uibtnAdd_Parent"), Button).PerformClick()
                                      Next
                                      CType(Find(F, "uiBtnNext"), Button).PerformClick()
                                      Find(F, "txtReportName").Text = "Contact list"
                                      CType(Find(F, "uiBtnNext"), Button).PerformClick()
                                      CType(Find(F, "uiBtnFinish"), Button).PerformClick()
                                  End Sub)
            Designer.GetType().GetMethod("ACTLogin", Flags).Invoke(Designer, {DataFile, ""})

            Dim Repx As String = Path.Combine(Folder, "sample-database files", "Gallanex", "ReportsX", "Contact list.repx")
            Assert.True(File.Exists(Repx))
            Dim Open As frmReportDesigner = CType(Designer.GetType().GetField("aryfrmReportDesigner", Flags).GetValue(Designer), ArrayList).Cast(Of frmReportDesigner).Single()
            Dim Opened As XtraReportACT = CType(GetType(frmReportDesigner).GetProperty("Report", Flags).GetValue(Open), XtraReportACT)
            Dim Bound As String() = Opened.Bands(DevExpress.XtraReports.UI.BandKind.Detail).Controls.Cast(Of DevExpress.XtraReports.UI.XRControl).Select(Function(C) C.DataBindings("Text").DataMember).ToArray()
            Assert.Equal({"CONTACT.FULLNAME", "CONTACT.BUSINESS_CITY"}, Bound)
            Open.Dispose()

            Dim Preview As String = Path.Combine(Folder, "preview.csv")
            OnWindow("frmRun", Sub(F)
                                   Descendants(Find(F, "RibbonControl1")).OfType(Of RadioButton)().First(Function(T) T.Text = "Print Preview").PerformClick()
                                   CType(Find(F, "PrintControl1"), DevExpress.XtraPrinting.Control.PrintControl).PrintingSystem.ExportToCsv(Preview, New DevExpress.XtraPrinting.CsvExportOptions())
                                   F.Close()
                               End Sub)
            CType(Find(Designer, "GridExReports"), Janus.Windows.GridEX.GridEX).Row = 0
            Item("mnu_runReport").PerformClick()
            Assert.Equal({"FULLNAME,BUSINESS_CITY", "Alex Reed,Springfield", "Dana Moss,Springfield", "Sam Ortiz,Riverton", "Lee Carter,Riverton", "Pat Nguyen,Lakeside"}, IO.File.ReadAllLines(Preview))
        End Using
        Dim App As New Act.UI.ActApplication
        App.Logon(DataFile, "Alex Reed", "")
        Using Reports As New Gallanex.Common.DocEngine.usrViewReports(Nothing, App.ActFramework, Nothing, Nothing, True, Global.Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Impact)
            Dim Listed As Janus.Windows.GridEX.GridEX = CType(Find(Reports, "GridExReports"), Janus.Windows.GridEX.GridEX)
            Assert.Equal({"Contact list"}, Enumerable.Range(0, Listed.RowCount).Select(Function(I) CStr(CType(Listed.GetRow(I).DataRow, DataRowView)("ReportName"))).ToArray())
            Dim Preview As String = Path.Combine(Folder, "view.csv")
            OnWindow("frmRun", Sub(F)
                                   Descendants(Find(F, "RibbonControl1")).OfType(Of RadioButton)().First(Function(T) T.Text = "Print Preview").PerformClick()
                                   CType(Find(F, "PrintControl1"), DevExpress.XtraPrinting.Control.PrintControl).PrintingSystem.ExportToCsv(Preview, New DevExpress.XtraPrinting.CsvExportOptions())
                                   F.Close()
                               End Sub)
            Listed.Row = 0
            CType(Find(Reports, "UiCommandBar1"), ToolStrip).Items("mnuRun").PerformClick()
            Assert.Equal(5, IO.File.ReadAllLines(Preview).Length - 1)
        End Using
        App.Close()
        Directory.Delete(Folder, True)
    End Sub

End Class
