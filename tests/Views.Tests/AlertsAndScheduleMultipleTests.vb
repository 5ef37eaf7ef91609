Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The small Views forms and the task list.
''' </summary>
Public Class AlertsAndScheduleMultipleTests

    ''' <summary>
    ''' The alerts window (frmAlertEdit) lists the alerts of the reports' properties file, which also holds the reports;
    ''' deleting an alert (answered Yes) removes that alert's entry and keeps the report's.
    ''' </summary>
    <Fact>
    Public Sub DeletingAnAlertKeepsTheReportsOfThePropertiesFile()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "alerts-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Entries As New DataTable("CustomReports")
        For Each Name As String In {"Category", "ReportName", "Description", "Location"}
            Entries.Columns.Add(Name, GetType(String))
        Next
        For Each Entry As String() In {New String() {"ACT Alert ", "Overdue calls"}, New String() {"Run Report ", "Sales by region"}}
            Dim Location As String = Path.Combine(Folder, Entry(1) & ".repx")
            File.WriteAllText(Location, "")
            Entries.Rows.Add(Entry(0), Entry(1), "", Location)
        Next
        Dim Properties As String = Path.Combine(Folder, "Extended Reports Properties.xml")
        Entries.WriteXml(Properties)

        ' The user answers Yes to the delete question.
        Dim Answers As New Timer With {.Interval = 150}
        AddHandler Answers.Tick, Sub()
                                     For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If F.Visible AndAlso F.GetType().FullName.Contains("MessageBox") Then F.DialogResult = DialogResult.Yes
                                     Next
                                 End Sub
        Answers.Start()
        Try
            Using Alerts As New frmAlertEdit(Nothing, Folder, "sample", GallanexEnumorators.AutomationType.Alert)
                Alerts.Show()
                Application.DoEvents()
                CType(Alerts.Controls.Find("bntDelete", True)(0), Button).PerformClick()
            End Using
        Finally
            Answers.Stop()
        End Try

        Dim Saved As DataTable = Entries.Clone()
        Saved.ReadXml(Properties)
        Assert.Equal(New String() {"Sales by region"}, Saved.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("ReportName"))).ToArray())
        Assert.False(File.Exists(Path.Combine(Folder, "Overdue calls.repx")))
    End Sub

    ''' <summary>
    ''' The schedule-multiple window (frmActivitesMultiple, as the lists' Schedule Multiple opens it)
    ''' schedules a series on the current contact: an item set two weeks after the anchor date (weekends allowed) starts
    ''' fourteen days after it.
    ''' </summary>
    <Fact>
    Public Sub ASeriesItemTwoWeeksAfterTheAnchorStartsFourteenDaysAfterIt()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        ' The user answers OK to the count of activities created.
        Dim Answers As New Timer With {.Interval = 150}
        AddHandler Answers.Tick, Sub()
                                     For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If F.Visible AndAlso F.GetType().FullName.Contains("MessageBox") Then F.DialogResult = DialogResult.OK
                                     Next
                                 End Sub
        Answers.Start()
        Try
            Dim Series As New Act.Framework.ActivitySeries.ActivitySeries With {.Name = "Follow-up"}
            Series.Items.Add(New Act.Framework.ActivitySeries.ActivitySeriesItem With {
                .Type = App.ActFramework.Activities.GetActivityTypes(False)(0), .Regarding = "Two weeks on",
                .AnchorOffset = 2, .AnchorOffsetPeriod = Act.Framework.ActivitySeries.AnchorOffsetPeriod.Week, .Duration = 30})
            Dim Anchor As Date
            Using Multiple As New frmActivitesMultiple(App, App.ActFramework)
                Multiple.Show()
                Dim Tabs As TabControl = CType(Multiple.Controls.Find("radSelectedUsersSeries", True)(0), TabControl)
                Tabs.SelectedTab = CType(Multiple.Controls.Find("tbActivitySeries", True)(0), TabPage)
                Multiple.lstActivitySeries.DataSource = New Act.Framework.ActivitySeries.ActivitySeries() {Series}
                Multiple.lstActivitySeries.SelectedIndex = 0
                Multiple.lstUsersSeries.SelectedIndex = 0
                CType(Multiple.Controls.Find("chkSelecteduserisOrganizer", True)(0), CheckBox).Checked = True
                Anchor = CType(Multiple.Controls.Find("dtStartDateAnchor", True)(0), DateTimePicker).Value.Date
                CType(Multiple.Controls.Find("uiBtnCreateCurrent", True)(0), Button).PerformClick()
            End Using
            Dim Scheduled = App.ActFramework.Activities.GetActivitiesForContact(App.ApplicationState.CurrentContact).Cast(Of Act.Framework.Activities.Activity)().Where(Function(A) A.Regarding = "Two weeks on").ToList()
            Assert.Equal(New Date() {Anchor.AddDays(14)}, Scheduled.Select(Function(A) A.StartTime.Date).ToArray())
        Finally
            Answers.Stop()
            App.Close()
        End Try
    End Sub

End Class
