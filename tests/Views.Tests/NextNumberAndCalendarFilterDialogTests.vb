Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The views' dialogs: the next-number picker and the calendar's filter dialog.
''' </summary>
Public Class NextNumberAndCalendarFilterDialogTests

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

    ''' <summary>
    ''' Save Filter in the calendar's filter dialog (opened as the calendar opens it), with All and a lone field condition
    ''' (Regarding Equal "Follow up on quote"), saves the filter with its operator (a filter with no joined condition was
    ''' refused as "No current filter conditions are applied", and the operator was saved as a fixed 8).
    ''' </summary>
    <Fact>
    Public Sub SavingALoneFieldFilterKeepsItsOperator()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form, Answers As New Timer With {.Interval = 150}
                Dim Calendar As New UsrViewCalendar(App, App.ActFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Calendar, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.None, UsrViewCalendar.ScheduleMode.DayView)
                form.Controls.Add(Calendar)
                form.Show()
                Calendar.HostApplicationAfterLogon()
                Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Dim PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar = GetType(UsrViewCalendar).GetField("PreferencesCVP", Flags).GetValue(Calendar)
                PreferencesCVP.SetValue("MasterSwitch", "TRUE")
                Dim Schedule As Janus.Windows.Schedule.Schedule = DesignerTests.Find(Of Janus.Windows.Schedule.Schedule)(Calendar, "Schedule1")
                Schedule.Date = New Date(2020, 3, 2)
                Calendar.RefreshCalendar()
                ' The dialog looks the chosen column's field up among the schedule's fields after RetrieveFields, which
                ' reads them from the schedule's list: here the activities' table the task list shows (the calendar made
                ' here fills an unbound schedule, whose own fields are its icon and name fields alone).
                Schedule.DataSource = Calendar.GridExTaskList.DataSource
                AddHandler Answers.Tick, Sub()
                                             For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(W) W.Visible).ToList()
                                                 If F.GetType().Name = "frmDataEntryTextBox" Then
                                                     DesignerTests.Find(Of TextBox)(F, "TextBox1").Text = "Quote calls"
                                                     F.DialogResult = DialogResult.OK
                                                 ElseIf F.GetType().FullName.Contains("MessageBox") Then
                                                     F.DialogResult = DialogResult.OK
                                                 End If
                                             Next
                                         End Sub
                ' As the calendar's OpenFilter opens the dialog.
                Schedule.RetrieveFields()
                Using Filter As New frmFilterCalendar(App, App.ActFramework, Calendar)
                    Filter.Grid = Calendar.GridExTaskList
                    Filter.Schedule = Schedule
                    Filter.frmFilterFill()
                    Filter.Show()
                    Dim Fields As ComboBox = DesignerTests.Find(Of ComboBox)(Filter, "cboColumn0")
                    Fields.SelectedItem = Fields.Items.Cast(Of Gallanex.Common.Classes.Objects.ObjectNamed)().First(Function(Item) Item.Name = "Regarding")
                    DesignerTests.Find(Of ComboBox)(Filter, "cboOperator").SelectedItem = Janus.Windows.GridEX.ConditionOperator.Equal
                    DesignerTests.Find(Of TextBox)(Filter, "txtValue1").Text = "Follow up on quote"
                    Answers.Start()
                    DesignerTests.Find(Of Button)(Filter, "UiBtnSaveFilter").PerformClick()
                    Answers.Stop()
                End Using
                Dim Saved As Gallanex.Common.GridEx.Rules = Gallanex.Common.Classes.Activities.LoadCalendarFiltersFromXML(App.ActFramework, PreferencesCVP.xmlFileNameCalendarFilters)
                Dim Row As DataRow = Saved.Tables("Rules").Rows.Cast(Of DataRow)().Single(Function(R) R("Key").ToString() = "Quote calls")
                Assert.Equal(CInt(Janus.Windows.GridEX.ConditionOperator.Equal), CInt(Row("ConditionOperator")))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
