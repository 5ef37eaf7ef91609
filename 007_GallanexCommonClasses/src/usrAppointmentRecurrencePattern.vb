' Lets a user view and edit how an appointment repeats (once, daily, weekly, monthly or yearly)
' with an optional end date. Assigning Activity first fills the combo boxes with culture-based
' names and defaults. It then copies the activity's recurrence spec into the radio buttons,
' combos, day check boxes and interval spinners. While the user edits, event handlers keep the
' screen consistent: only the chosen period's group is visible, each input is enabled only with
' its radio button, the four interval spinners mirror one another, and at least one weekday stays
' checked. UpdateActivityRecurSpec reads the controls into a new spec, may ask whether the change
' applies to the whole series, and copies the result onto the activity's RecurSpec.
Imports ComponentModel = System.ComponentModel
Imports Act.Framework
Imports Janus.Windows.UI.Tab
Imports Gallanex.Common.Utilities

''' <summary>
''' Callers assign Activity to load the screen, then call UpdateActivityRecurSpec to write the
''' user's choices back. Nothing reaches the activity until that call.
''' </summary>
Public Class usrAppointmentRecurrencePattern
  Inherits UserControl

    ''' <summary>
    ''' Only builds the designer controls. The combos stay empty and no values are loaded until
    ''' Activity is assigned.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Private Variables "
  ''' <summary>
  ''' Default text for the ACTField designer property. The code here only stores and returns it.
  ''' </summary>
  Private _ACTField As String = "ACTIVITY Recurrence Pattern"
  ''' <summary>
  ''' Stored and returned through RecurSourceActivityId. No other code here reads it.
  ''' </summary>
  Private _RecurSourceActivityId As Guid
  ''' <summary>
  ''' Backing field for Activity. The fill and save methods all read the activity through the
  ''' property, so it must be assigned first. With Nothing, their member access throws and each
  ''' method logs the error instead of failing outright.
  ''' </summary>
  Private _Activity As Act.Framework.Activities.Activity
  ''' <summary>
  ''' All seven day flags combined. It is the value of the "Day" entry in both day-of-week combos.
  ''' On save it is also the Select Case key that turns that entry back into a typed Day recurrence.
  ''' </summary>
  Private dayOption As Janus.Windows.Schedule.ScheduleDayOfWeek = Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Monday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday _
Or Janus.Windows.Schedule.ScheduleDayOfWeek.Friday Or Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday
  ''' <summary>
  ''' Monday to Friday combined. It is the value of the "Weekday" combo entry and is saved as
  ''' ActivityRecurTypedDay.WeekDay.
  ''' </summary>
  Private weekDayOption As Janus.Windows.Schedule.ScheduleDayOfWeek = Janus.Windows.Schedule.ScheduleDayOfWeek.Monday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday Or _
  Janus.Windows.Schedule.ScheduleDayOfWeek.Friday
  ''' <summary>
  ''' Saturday and Sunday combined. It is the value of the "Weekend day" combo entry and is saved as
  ''' ActivityRecurTypedDay.WeekendDay.
  ''' </summary>
  Private weekEndDayOption As Janus.Windows.Schedule.ScheduleDayOfWeek = Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday _
  Or Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday

''' <summary>
''' The activity whose recurrence is shown and edited. Its RecurSpec object is read on load and
''' changed in place on save.
''' </summary>
Public Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal Value As Act.Framework.Activities.Activity)
            _Activity = Value
            ' The order matters. PopulateCombos must create the combo items before
            ' SetRecurrenceValues assigns SelectedValue, or those selections would find no
            ' matching item. Assigning again clears and reloads every control from the new
            ' activity.
            PopulateCombos()
            SetRecurrenceValues()
        End Set
    End Property

''' <summary>
''' A plain stored Guid. Setting it does not touch any control.
''' </summary>
Public Property RecurSourceActivityId() As Guid
        Get
            Return _RecurSourceActivityId
        End Get
        Set(ByVal Value As Guid)
            _RecurSourceActivityId = Value
        End Set
    End Property
#End Region

#Region " Public Properties "
  ''' <summary>
  ''' Browsable and Category make the property appear in the designer's property grid, grouped under
  ''' "ACT!".
  ''' </summary>
  <ComponentModel.Browsable(True)> _
  <ComponentModel.Category("ACT!")> _
  Public Property ACTField() As String
    Get
      Return _ACTField
    End Get
    Set(ByVal value As String)
      _ACTField = value
    End Set
  End Property
#End Region

#Region " Property Changed Events "
  ''' <summary>
  ''' Any change among the listed period radio buttons re-runs updateGroupPatterns, so the visible
  ''' pattern group follows the selection.
  ''' </summary>
  Private Sub rdb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbDaily.CheckedChanged, rdbMonthly.CheckedChanged, rdbMonthly.CheckedChanged, rdbWeekly.CheckedChanged, rdbYearly.CheckedChanged
    updateGroupPatterns()
  End Sub
    ''' <summary>
    ''' The days spinner and its label are usable only with the "every N days" choice. The weekday
    ''' and weekend-day choices save a fixed frequency of 1 instead.
    ''' </summary>
    Private Sub rdbDailyInterval_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbDailyInterval.CheckedChanged
        numDailyInterval.Enabled = rdbDailyInterval.Checked
        lbleveryDays.Enabled = rdbDailyInterval.Checked
    End Sub
  ''' <summary>
  ''' The end-date picker is enabled only with the end-date option. UpdateActivityRecurSpec reads
  ''' the picker whenever the no-end-date option is unchecked.
  ''' </summary>
  Private Sub rdbPatternEndDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbPatternEndDate.CheckedChanged
    jccRecurrenceEndDate.Enabled = rdbPatternEndDate.Checked
  End Sub

    ''' <summary>
    ''' The four interval handlers keep the daily, weekly, monthly and yearly spinners at one value.
    ''' The save code can therefore read numDailyInterval for monthly and month-of-year patterns and
    ''' still get what the user typed in those groups. Example: entering 3 in the yearly spinner
    ''' sets the other three to 3, and their own handlers copy 3 on, leaving every spinner at 3.
    ''' </summary>
    Private Sub numYearlyInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numYearlyInterval.ValueChanged
        numDailyInterval.Value = numYearlyInterval.Value
        numWeeklyInterval.Value = numYearlyInterval.Value
        numMonthlyInterval.Value = numYearlyInterval.Value

    End Sub
    Private Sub numMonthlyInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numMonthlyInterval.ValueChanged
        numDailyInterval.Value = numMonthlyInterval.Value
        numWeeklyInterval.Value = numMonthlyInterval.Value
        numYearlyInterval.Value = numMonthlyInterval.Value
    End Sub
    ''' <summary>
    ''' The yearly copy reads numDailyInterval, which the line before has just set to the weekly
    ''' value, so all four still match.
    ''' </summary>
    Private Sub numWeeklyInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numWeeklyInterval.ValueChanged
        numDailyInterval.Value = numWeeklyInterval.Value
        numMonthlyInterval.Value = numWeeklyInterval.Value
        numYearlyInterval.Value = numDailyInterval.Value
    End Sub
    Private Sub numDailyInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numDailyInterval.ValueChanged
        numWeeklyInterval.Value = numDailyInterval.Value
        numMonthlyInterval.Value = numDailyInterval.Value
        numYearlyInterval.Value = numDailyInterval.Value
    End Sub
  ''' <summary>
  ''' The day-of-month combo is active only for the "day N of every month" option.
  ''' </summary>
  Private Sub rdbDayOfMonth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbDayOfMonth.CheckedChanged
    cboDayOfMonth.Enabled = rdbDayOfMonth.Checked
  End Sub

  ''' <summary>
  ''' The monthly Nth-weekday pattern needs both the occurrence combo (first…last) and the day
  ''' combo, so both follow this radio.
  ''' </summary>
  Private Sub rdbMonthNth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbMonthNth.CheckedChanged
    cboMonthlyOccurrence.Enabled = rdbMonthNth.Checked
    cboMonthlyDayWeek.Enabled = rdbMonthNth.Checked
  End Sub

  ''' <summary>
  ''' The yearly "month and day number" pattern uses the month combo and the day-of-month combo
  ''' together.
  ''' </summary>
  Private Sub rdbMonthOfYear_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbMonthOfYear.CheckedChanged
    cboMonthOfYear.Enabled = rdbMonthOfYear.Checked
    cboYearlyDayOfMonth.Enabled = rdbMonthOfYear.Checked
  End Sub

  ''' <summary>
  ''' The yearly Nth-weekday pattern needs occurrence, day and month, so all three combos follow
  ''' this radio.
  ''' </summary>
  Private Sub rdbYearNth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbYearNth.CheckedChanged
    cboYearlyOccurrence.Enabled = rdbYearNth.Checked
    cboYearlyDayOfWeek.Enabled = rdbYearNth.Checked
    cboMonthOfYearNth.Enabled = rdbYearNth.Checked
  End Sub
#End Region

#Region " Private Procedures "
  ''' <summary>
  ''' Shows the group box whose period radio is checked and hides the rest, so no group shows if
  ''' none is checked. It disables the range group for a one-time appointment, which has no end to
  ''' choose. It is called from the radio handler and at the end of SetRecurrenceValues.
  ''' </summary>
  Private Sub updateGroupPatterns()
    Try
      grbOncePattern.Visible = rdbOnce.Checked
      grbDailyPattern.Visible = rdbDaily.Checked
      grbWeeklyPattern.Visible = rdbWeekly.Checked
      grbMonthlyPattern.Visible = rdbMonthly.Checked
      grbYearlyPattern.Visible = rdbYearly.Checked


      grbRecurrenceRange.Enabled = Not rdbOnce.Checked


        'Appointment_Recurring
      Try
        ' Only when the control sits directly on a Janus tab page, that tab shows the recurring
        ' icon for any repeating period and no icon for Once. The recurrence is then visible
        ' without opening the tab.
        If TypeOf (Me.Parent) Is UITabPage Then
          If rdbDaily.Checked Or rdbWeekly.Checked Or rdbMonthly.Checked Or rdbYearly.Checked Then
            CType(Me.Parent, UITabPage).Image = ImageList1.Images.Item("Appointment_Recurring.bmp")
          Else
            CType(Me.Parent, UITabPage).Image = Nothing
          End If
        End If
      Catch ex As Exception
        ' Any failure while setting the tab image ends only this inner block. The visibility
        ' changes made above stay in place and nothing is logged.
        Exit Try
      End Try

    Catch ex As Exception
      ' Errors are logged under the name of the radio handler that normally triggers this method.
      LogError.Write(ex, "rdb_CheckedChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Copies Activity.RecurSpec into the controls. A non-recurring activity (Period None) only gets
  ''' default range dates. For a recurring one, it sets the range, the day pattern, the occurrence
  ''' and month combos and the intervals, then checks the period radio that decides which group is
  ''' visible.
  ''' </summary>
  Private Sub SetRecurrenceValues()
        Try
            If Activity.RecurSpec.Period <> Act.Framework.Activities.ActivityRecurPeriod.None Then

                Dim dtmEnddate As DateTime = Activity.RecurSpec.EndDate
                ' When the stored end date's year is 2073, the picker shows the date three months
                ' after today instead. Any other end date is shown as stored, without its time
                ' part.
                If dtmEnddate.Date.Year = 2073 Then
                    jccRecurrenceEndDate.Value = Now.Date.AddMonths(3)
                Else
                    jccRecurrenceEndDate.Value = Activity.RecurSpec.EndDate.Date
                End If
                jccRecurrenceStartDate.Value = Activity.StartTime.Date
                ' Only the no-end-date and end-date options are set from IsEndless. The
                ' occurrences option is always cleared here, although numOccurrences still
                ' receives RecurCount below.
                If Activity.RecurSpec.IsEndless Then
                    rdbNoEndDate.Checked = True
                    rdbOccurrences.Checked = False
                    rdbPatternEndDate.Checked = False
                Else
                    rdbNoEndDate.Checked = False
                    rdbOccurrences.Checked = False
                    rdbPatternEndDate.Checked = True
                End If
                Select Case Activity.RecurSpec.Day.DayType
                    Case Act.Framework.Activities.ActivityRecurDayType.None
                    ' Named: a specific weekday for the Nth-weekday patterns. DayAsInt is compared
                    ' with each Janus day value, and the match becomes the selection in both the
                    ' monthly and yearly day combos. If nothing matches, both combos keep the
                    ' "Day" entry that PopulateCombos selected.
                    Case Act.Framework.Activities.ActivityRecurDayType.Named
                        rdbDayOfMonth.Checked = False
                        rdbMonthNth.Checked = True
                        cboMonthlyOccurrence.Enabled = rdbMonthNth.Checked
                        cboMonthlyDayWeek.Enabled = rdbMonthNth.Checked
                        Select Case Activity.RecurSpec.Day.DayAsInt
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday
                                cboMonthlyDayWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Monday
                                cboMonthlyDayWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Monday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday
                                cboMonthlyDayWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday
                                cboMonthlyDayWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday
                                cboMonthlyDayWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Friday
                                cboMonthlyDayWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Friday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday
                                cboMonthlyDayWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday
                        End Select
                        Select Case Activity.RecurSpec.Day.DayAsInt
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday
                                cboYearlyDayOfWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Monday
                                cboYearlyDayOfWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Monday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday
                                cboYearlyDayOfWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday
                                cboYearlyDayOfWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday
                                cboYearlyDayOfWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Friday
                                cboYearlyDayOfWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Friday
                            Case Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday
                                cboYearlyDayOfWeek.SelectedValue = Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday
                        End Select
                    ' Calendar: a numbered day of the month. This picks the day-of-month option
                    ' for monthly and the month-of-year option for yearly, taking month and day
                    ' number from the spec for the yearly combos.
                    Case Act.Framework.Activities.ActivityRecurDayType.Calendar
                        rdbDayOfMonth.Checked = True
                        rdbMonthNth.Checked = False
                        cboMonthlyOccurrence.Enabled = rdbMonthNth.Checked
                        cboMonthlyDayWeek.Enabled = rdbMonthNth.Checked

                        rdbMonthOfYear.Checked = True

                        cboMonthOfYear.SelectedValue = Activity.RecurSpec.Month
                        cboYearlyDayOfMonth.SelectedValue = Activity.RecurSpec.Day.DayAsInt

                    ' Typed: Day, WeekDay or WeekendDay. The first Select puts the matching
                    ' combined mask into both day combos.
                    Case Act.Framework.Activities.ActivityRecurDayType.Typed
                        rdbDayOfMonth.Checked = False
                        rdbMonthNth.Checked = True
                        cboMonthlyOccurrence.Enabled = rdbMonthNth.Checked
                        cboMonthlyDayWeek.Enabled = rdbMonthNth.Checked
                        Select Case Activity.RecurSpec.Day.DayAsInt
                            Case Act.Framework.Activities.ActivityRecurTypedDay.Day
                                cboMonthlyDayWeek.SelectedValue = dayOption

                                cboYearlyDayOfWeek.SelectedValue = dayOption


                            Case Act.Framework.Activities.ActivityRecurTypedDay.WeekDay
                                cboMonthlyDayWeek.SelectedValue = weekDayOption

                                cboYearlyDayOfWeek.SelectedValue = weekDayOption

                            Case Act.Framework.Activities.ActivityRecurTypedDay.WeekendDay
                                cboMonthlyDayWeek.SelectedValue = weekEndDayOption

                                cboYearlyDayOfWeek.SelectedValue = weekEndDayOption

                        End Select
                        ' The same typed day also chooses among the three daily radio options. For
                        ' example, WeekDay checks the weekday radio and clears the other two. None
                        ' leaves all three as they were.
                        Select Case Activity.RecurSpec.Day.DayAsInt
                            Case Act.Framework.Activities.ActivityRecurTypedDay.None
                            Case Act.Framework.Activities.ActivityRecurTypedDay.Day
                                rdbDailyInterval.Checked = True
                                rdbWeekDay.Checked = False
                                rdbWeekendDay.Checked = False
                            Case Act.Framework.Activities.ActivityRecurTypedDay.WeekDay
                                rdbDailyInterval.Checked = False
                                rdbWeekDay.Checked = True
                                rdbWeekendDay.Checked = False
                            Case Act.Framework.Activities.ActivityRecurTypedDay.WeekendDay
                                rdbDailyInterval.Checked = False
                                rdbWeekDay.Checked = False
                                rdbWeekendDay.Checked = True
                        End Select

                End Select
                ' Runs for every day type, so the monthly day-of-month combo always shows the
                ' activity's occurrence day, not a day taken from the spec.
                cboDayOfMonth.SelectedValue = Activity.OccurTime.Day
                ' A month of 0 means the spec has none. The Nth-month combo then keeps the
                ' occurrence month chosen in PopulateCombos.
                If Activity.RecurSpec.Month <> 0 Then cboMonthOfYearNth.SelectedValue = Activity.RecurSpec.Month
                ' With no modifier, both occurrence combos keep the "first" default from
                ' PopulateCombos.
                If Activity.RecurSpec.Modifier <> Act.Framework.Activities.ActivityRecurModifier.None Then
                    cboMonthlyOccurrence.SelectedValue = Activity.RecurSpec.Modifier
                    cboYearlyOccurrence.SelectedValue = Activity.RecurSpec.Modifier
                End If

                ' Each assignment raises that spinner's ValueChanged handler, which copies the
                ' value to the other three. So the last assignment decides what all four show.
                ' Example: RecurFreq 2 and Frequency 3 leave every spinner at 3.
                numDailyInterval.Value = Activity.RecurFreq
                numWeeklyInterval.Value = Activity.RecurSpec.Frequency
                numMonthlyInterval.Value = Activity.RecurSpec.Frequency
                numYearlyInterval.Value = Activity.RecurSpec.Frequency

                ' The period radio is set last, and its change event refreshes the visible group.
                ' Weekly also ticks the weekday check boxes from the activity's day mask.
                Select Case Activity.RecurSpec.Period
                    Case Act.Framework.Activities.ActivityRecurPeriod.Daily
                        rdbDaily.Checked = True
                    Case Act.Framework.Activities.ActivityRecurPeriod.Weekly
                        rdbWeekly.Checked = True
                        SelectDaysOfWeek()
                    Case Act.Framework.Activities.ActivityRecurPeriod.Monthly
                        rdbMonthly.Checked = True
                    Case Act.Framework.Activities.ActivityRecurPeriod.Yearly
                        rdbYearly.Checked = True

                    Case Act.Framework.Activities.ActivityRecurPeriod.None
                        rdbOnce.Checked = True
                    ' Any period not listed above is shown as a one-time appointment.
                    Case Else
                        rdbOnce.Checked = True

                End Select

                ' Refreshes explicitly rather than relying only on the radio change events above,
                ' then shows the stored occurrence count.
                updateGroupPatterns()
                numOccurrences.Value = Activity.RecurCount
            Else
                ' Non-recurring: the groups are refreshed, the range starts on the occurrence date
                ' and the end date defaults to six months later, ready in case the user switches
                ' to a repeating period.
                updateGroupPatterns()
                jccRecurrenceStartDate.Value = Activity.OccurTime.Date
                jccRecurrenceEndDate.Value = Activity.OccurTime.Date.AddMonths(6)


            End If
        Catch ex As Exception
            ' Failures are logged with an empty context string, and the controls keep whatever was
            ' set before the error.
            LogError.Write(ex, "")
        End Try
    End Sub

  ''' <summary>
  ''' Runs only when the spec's day type is Named. It reads Activity.RecurDay as a bit mask: 1
  ''' Sunday, 2 Monday, 4 Tuesday, 8 Wednesday, 16 Thursday, 32 Friday, 64 Saturday. Example:
  ''' RecurDay 42 = 2 + 8 + 32 checks Monday, Wednesday and Friday and clears the rest. Other day
  ''' types leave the boxes unchanged.
  ''' </summary>
  Private Sub SelectDaysOfWeek()
        If Activity.RecurSpec.DayType = Act.Framework.Activities.ActivityRecurDayType.Named Then
            ' Each Checked change here raises chDOW_CheckedChanged. If a change would leave no box
            ' checked, that handler re-checks the box just cleared, so at least one stays checked
            ' even for a mask with none of these bits.
            If (Activity.RecurDay And 2) Then
                chkMonday.Checked = True
            Else
                chkMonday.Checked = False
            End If

            If Activity.RecurDay And 4 Then
                chkTuesday.Checked = True
            Else
                chkTuesday.Checked = False
            End If

            If Activity.RecurDay And 8 Then
                chkWednesday.Checked = True
            Else
                chkWednesday.Checked = False
            End If

            If Activity.RecurDay And 16 Then
                chkThursday.Checked = True
            Else
                chkThursday.Checked = False
            End If

            If Activity.RecurDay And 32 Then
                chkFriday.Checked = True
            Else
                chkFriday.Checked = False
            End If

            If Activity.RecurDay And 64 Then
                chkSaturday.Checked = True
            Else
                chkSaturday.Checked = False
            End If

            If Activity.RecurDay And 1 Then
                chkSunday.Checked = True
            Else
                chkSunday.Checked = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every combo's items. Each list is cleared first, so assigning Activity again does
    ''' not duplicate entries. Defaults come from the activity's occurrence time, and
    ''' SetRecurrenceValues later overrides them where the spec says otherwise. Each combo displays
    ''' an item's "Text" and returns its "Value".
    ''' </summary>
    Private Sub PopulateCombos()

        Try
            cboDayOfMonth.DisplayMember = "Text"
            cboDayOfMonth.ValueMember = "Value"


            cboDayOfMonth.Items.Clear()

            ' Values 1 to 31 are the day numbers. The save code reads them back with DirectCast to
            ' Integer, so the item values must stay Integer.
            cboDayOfMonth.Items.Add("1st", 1)
            cboDayOfMonth.Items.Add("2nd", 2)
            cboDayOfMonth.Items.Add("3rd", 3)
            cboDayOfMonth.Items.Add("4th", 4)
            cboDayOfMonth.Items.Add("5th", 5)
            cboDayOfMonth.Items.Add("6th", 6)
            cboDayOfMonth.Items.Add("7th", 7)
            cboDayOfMonth.Items.Add("8th", 8)
            cboDayOfMonth.Items.Add("9th", 9)
            cboDayOfMonth.Items.Add("10th", 10)
            cboDayOfMonth.Items.Add("11th", 11)
            cboDayOfMonth.Items.Add("12th", 12)
            cboDayOfMonth.Items.Add("13th", 13)
            cboDayOfMonth.Items.Add("14th", 14)
            cboDayOfMonth.Items.Add("15th", 15)
            cboDayOfMonth.Items.Add("16th", 16)
            cboDayOfMonth.Items.Add("17th", 17)
            cboDayOfMonth.Items.Add("18th", 18)
            cboDayOfMonth.Items.Add("19th", 19)
            cboDayOfMonth.Items.Add("20th", 20)
            cboDayOfMonth.Items.Add("21th", 21)
            cboDayOfMonth.Items.Add("22th", 22)
            cboDayOfMonth.Items.Add("23th", 23)
            cboDayOfMonth.Items.Add("24th", 24)
            cboDayOfMonth.Items.Add("25th", 25)
            cboDayOfMonth.Items.Add("26th", 26)
            cboDayOfMonth.Items.Add("27th", 27)
            cboDayOfMonth.Items.Add("28th", 28)
            cboDayOfMonth.Items.Add("29th", 29)
            cboDayOfMonth.Items.Add("30th", 30)
            cboDayOfMonth.Items.Add("31th", 31)

            ' The default selection is the occurrence's day: an activity on the 14th selects
            ' "14th".
            cboDayOfMonth.SelectedValue = Activity.OccurTime.Day
            cboYearlyDayOfMonth.DisplayMember = "Text"
            cboYearlyDayOfMonth.ValueMember = "Value"


            cboYearlyDayOfMonth.Items.Clear()

            cboYearlyDayOfMonth.Items.Add("1st", 1)
            cboYearlyDayOfMonth.Items.Add("2nd", 2)
            cboYearlyDayOfMonth.Items.Add("3rd", 3)
            cboYearlyDayOfMonth.Items.Add("4th", 4)
            cboYearlyDayOfMonth.Items.Add("5th", 5)
            cboYearlyDayOfMonth.Items.Add("6th", 6)
            cboYearlyDayOfMonth.Items.Add("7th", 7)
            cboYearlyDayOfMonth.Items.Add("8th", 8)
            cboYearlyDayOfMonth.Items.Add("9th", 9)
            cboYearlyDayOfMonth.Items.Add("10th", 10)
            cboYearlyDayOfMonth.Items.Add("11th", 11)
            cboYearlyDayOfMonth.Items.Add("12th", 12)
            cboYearlyDayOfMonth.Items.Add("13th", 13)
            cboYearlyDayOfMonth.Items.Add("14th", 14)
            cboYearlyDayOfMonth.Items.Add("15th", 15)
            cboYearlyDayOfMonth.Items.Add("16th", 16)
            cboYearlyDayOfMonth.Items.Add("17th", 17)
            cboYearlyDayOfMonth.Items.Add("18th", 18)
            cboYearlyDayOfMonth.Items.Add("19th", 19)
            cboYearlyDayOfMonth.Items.Add("20th", 20)
            cboYearlyDayOfMonth.Items.Add("21th", 21)
            cboYearlyDayOfMonth.Items.Add("22th", 22)
            cboYearlyDayOfMonth.Items.Add("23th", 23)
            cboYearlyDayOfMonth.Items.Add("24th", 24)
            cboYearlyDayOfMonth.Items.Add("25th", 25)
            cboYearlyDayOfMonth.Items.Add("26th", 26)
            cboYearlyDayOfMonth.Items.Add("27th", 27)
            cboYearlyDayOfMonth.Items.Add("28th", 28)
            cboYearlyDayOfMonth.Items.Add("29th", 29)
            cboYearlyDayOfMonth.Items.Add("30th", 30)
            cboYearlyDayOfMonth.Items.Add("31th", 31)

            ' The yearly day-of-month list has the same 1 to 31 values and the same occurrence-day
            ' default as the monthly one.
            cboYearlyDayOfMonth.SelectedValue = Activity.OccurTime.Day
            cboMonthlyDayWeek.DisplayMember = "Text"
            cboMonthlyDayWeek.ValueMember = "Value"
            cboMonthlyDayWeek.Items.Clear()
            ' In .NET, DayNames index 0 is Sunday. Indices 1 to 6 followed by 0 therefore list
            ' Monday first and Sunday last, and the check box captions below use the same mapping.
            ' Each item's value is the named-day value that the save code's Select Case
            ' recognises.
            cboMonthlyDayWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(1), Act.Framework.Activities.ActivityRecurNamedDay.Monday)
            cboMonthlyDayWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(2), Act.Framework.Activities.ActivityRecurNamedDay.Tuesday)
            cboMonthlyDayWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(3), Act.Framework.Activities.ActivityRecurNamedDay.Wednesday)
            cboMonthlyDayWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(4), Act.Framework.Activities.ActivityRecurNamedDay.Thursday)
            cboMonthlyDayWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(5), Act.Framework.Activities.ActivityRecurNamedDay.Friday)
            cboMonthlyDayWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(6), Act.Framework.Activities.ActivityRecurNamedDay.Saturday)
            cboMonthlyDayWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(0), Act.Framework.Activities.ActivityRecurNamedDay.Sunday)

            ' After the seven named days come three entries whose values are the combined day
            ' masks. "Day" is selected by default.
            cboMonthlyDayWeek.Items.Add("Day", dayOption)
            cboMonthlyDayWeek.Items.Add("Weekday", weekDayOption)
            cboMonthlyDayWeek.Items.Add("Weekend day", weekEndDayOption)
            cboMonthlyDayWeek.SelectedValue = dayOption
            cboYearlyDayOfWeek.DisplayMember = "Text"
            cboYearlyDayOfWeek.ValueMember = "Value"
            cboYearlyDayOfWeek.Items.Clear()
            cboYearlyDayOfWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(1), Act.Framework.Activities.ActivityRecurNamedDay.Monday)
            cboYearlyDayOfWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(2), Act.Framework.Activities.ActivityRecurNamedDay.Tuesday)
            cboYearlyDayOfWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(3), Act.Framework.Activities.ActivityRecurNamedDay.Wednesday)
            cboYearlyDayOfWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(4), Act.Framework.Activities.ActivityRecurNamedDay.Thursday)
            cboYearlyDayOfWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(5), Act.Framework.Activities.ActivityRecurNamedDay.Friday)
            cboYearlyDayOfWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(6), Act.Framework.Activities.ActivityRecurNamedDay.Saturday)
            cboYearlyDayOfWeek.Items.Add(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(0), Act.Framework.Activities.ActivityRecurNamedDay.Sunday)
            cboYearlyDayOfWeek.Items.Add("Day", dayOption)
            cboYearlyDayOfWeek.Items.Add("Weekday", weekDayOption)
            cboYearlyDayOfWeek.Items.Add("Weekend day", weekEndDayOption)
            ' The yearly day-of-week combo gets the same ten entries and the same "Day" default as
            ' the monthly one.
            cboYearlyDayOfWeek.SelectedValue = dayOption

            cboMonthlyOccurrence.DisplayMember = "Text"
            cboMonthlyOccurrence.ValueMember = "Value"

            cboMonthlyOccurrence.Items.Clear()
            ' These items are the modifier enum values themselves, added without separate text.
            ' The save code assigns SelectedValue directly to Modifier. The default is "first".
            cboMonthlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.first)
            cboMonthlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.second)
            cboMonthlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.third)
            cboMonthlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.fourth)
            cboMonthlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.last)
            cboMonthlyOccurrence.SelectedValue = Act.Framework.Activities.ActivityRecurModifier.first

            cboYearlyOccurrence.DisplayMember = "Text"
            cboYearlyOccurrence.ValueMember = "Value"
            cboYearlyOccurrence.Items.Clear()
            cboYearlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.first)
            cboYearlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.second)
            cboYearlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.third)
            cboYearlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.fourth)
            cboYearlyOccurrence.Items.Add(Act.Framework.Activities.ActivityRecurModifier.last)
            cboYearlyOccurrence.SelectedValue = Act.Framework.Activities.ActivityRecurModifier.first

            cboMonthOfYear.DisplayMember = "Text"
            cboMonthOfYear.ValueMember = "Value"

            cboMonthOfYear.Items.Clear()

            ' MonthNames is zero-based, so index 0 gets value 1 and index 11 gets value 12. These
            ' values match DateTime.Month, which lets OccurTime.Month select the default and lets
            ' the spec's Month be stored as is.
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(0).ToString, 1)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(1).ToString, 2)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(2).ToString, 3)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(3).ToString, 4)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(4).ToString, 5)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(5).ToString, 6)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(6).ToString, 7)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(7).ToString, 8)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(8).ToString, 9)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(9).ToString, 10)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(10).ToString, 11)
            cboMonthOfYear.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(11).ToString, 12)
            cboMonthOfYear.DisplayMember = "Text"
            cboMonthOfYear.SelectedValue = Activity.OccurTime.Month
            cboMonthOfYearNth.DisplayMember = "Text"
            cboMonthOfYearNth.ValueMember = "Value"

            cboMonthOfYearNth.Items.Clear()


            ' The Nth-weekday yearly pattern has its own month combo with the same 1 to 12 values,
            ' defaulting to the occurrence month.
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(0).ToString, 1)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(1).ToString, 2)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(2).ToString, 3)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(3).ToString, 4)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(4).ToString, 5)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(5).ToString, 6)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(6).ToString, 7)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(7).ToString, 8)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(8).ToString, 9)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(9).ToString, 10)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(10).ToString, 11)
            cboMonthOfYearNth.Items.Add(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.MonthNames.GetValue(11).ToString, 12)
            cboMonthOfYearNth.DisplayMember = "Text"
            cboMonthOfYearNth.SelectedValue = Activity.OccurTime.Month
            ' The weekday check box captions follow the current culture, using the same index
            ' mapping as the day combos.
            chkMonday.Text = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(1)
            chkTuesday.Text = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(2)
            chkWednesday.Text = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(3)
            chkThursday.Text = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(4)
            chkFriday.Text = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(5)
            chkSaturday.Text = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(6)
            chkSunday.Text = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(0)
        Catch ex As Exception
            ' Any failure is logged, and the combos keep whatever items were added before it.
            LogError.Write(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the user's choices back to Activity.RecurSpec. Returns True after copying. Returns
    ''' False if the user cancels the series dialog, in which case nothing is copied, or if an
    ''' exception is caught and logged.
    ''' </summary>
    Public Function UpdateActivityRecurSpec() As Boolean
        Try
            ' Builds a fresh spec, so a field a branch does not set comes from the new object
            ' rather than from the activity's old spec.
            Dim recurSpecValues As New Act.Framework.Activities.ActivityRecurSpec

            Dim iDay As Integer

            ' Once: no period, no day, frequency 0, no modifier or month. The existing end date is
            ' carried over unchanged.
            If rdbOnce.Checked Then
                recurSpecValues.Period = Act.Framework.Activities.ActivityRecurPeriod.None
                recurSpecValues.DayType = Act.Framework.Activities.ActivityRecurDayType.None
                recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.None)
                recurSpecValues.EndDate = Activity.RecurSpec.EndDate
                recurSpecValues.Frequency = 0
                recurSpecValues.IsEndless = True
                recurSpecValues.Modifier = Act.Framework.Activities.ActivityRecurModifier.None
                recurSpecValues.Month = 0
                recurSpecValues.Period = Act.Framework.Activities.ActivityRecurPeriod.None
            ElseIf rdbDaily.Checked Then
                recurSpecValues.Period = Act.Framework.Activities.ActivityRecurPeriod.Daily
                recurSpecValues.DayType = Act.Framework.Activities.ActivityRecurDayType.Typed
                ' Only the "every N days" option uses the spinner for frequency. Weekday and
                ' weekend-day options repeat every such day with frequency 1. If none of the three
                ' radios is checked, Frequency and Day stay unset.
                If rdbDailyInterval.Checked Then
                    recurSpecValues.Frequency = Convert.ToInt32(numDailyInterval.Value)
                    recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.Day)
                ElseIf rdbWeekDay.Checked Then
                    recurSpecValues.Frequency = 1
                    recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.WeekDay)
                ElseIf rdbWeekendDay.Checked Then
                    recurSpecValues.Frequency = 1
                    recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.WeekendDay)

                End If
                ' The same range rule applies to every repeating period. No end date keeps the
                ' activity's old EndDate and marks the spec endless. Otherwise the picker's date
                ' is the end and the spec is not endless.
                If rdbNoEndDate.Checked Then
                    recurSpecValues.EndDate = Activity.RecurSpec.EndDate
                    recurSpecValues.IsEndless = True
                Else
                    recurSpecValues.EndDate = jccRecurrenceEndDate.Value
                    recurSpecValues.IsEndless = False
                End If
                recurSpecValues.Modifier = Act.Framework.Activities.ActivityRecurModifier.None
                recurSpecValues.Month = 0
            ElseIf rdbWeekly.Checked Then

                recurSpecValues.Period = Act.Framework.Activities.ActivityRecurPeriod.Weekly
                recurSpecValues.DayType = Act.Framework.Activities.ActivityRecurDayType.Typed
                recurSpecValues.Frequency = Convert.ToInt32(numWeeklyInterval.Value)
                ' The day value adds the Janus value of each checked weekday and 0 for each
                ' unchecked one. Example: Monday and Friday checked give Monday's value plus
                ' Friday's. chDOW_CheckedChanged keeps at least one box checked, so the sum is not
                ' 0 when edited through the screen.
                recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(CInt( _
                IIf(chkMonday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Monday, 0) + _
                IIf(chkTuesday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday, 0) + _
                IIf(chkWednesday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday, 0) + _
                IIf(chkThursday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday, 0) + _
                IIf(chkFriday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Friday, 0) + _
                IIf(chkSaturday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday, 0) + _
                IIf(chkSunday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday, 0)), False)

                If rdbNoEndDate.Checked Then
                    recurSpecValues.EndDate = Activity.RecurSpec.EndDate
                    recurSpecValues.IsEndless = True
                Else
                    recurSpecValues.EndDate = jccRecurrenceEndDate.Value
                    recurSpecValues.IsEndless = False
                End If
                recurSpecValues.Modifier = Act.Framework.Activities.ActivityRecurModifier.None
                recurSpecValues.Month = 0
            ElseIf rdbMonthly.Checked Then

                recurSpecValues.Period = Act.Framework.Activities.ActivityRecurPeriod.Monthly

                If rdbDayOfMonth.Checked Then
                    ' The frequency is read from the daily spinner, which the interval handlers
                    ' keep equal to the monthly one.
                    recurSpecValues.Frequency = Convert.ToInt32(numDailyInterval.Value)
                    iDay = 1
                    ' DirectCast requires the selected value to be a boxed Integer, which the 1 to
                    ' 31 items from PopulateCombos are.
                    iDay = DirectCast(cboDayOfMonth.SelectedValue, Integer)
                    recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(iDay)
                    recurSpecValues.Modifier = Act.Framework.Activities.ActivityRecurModifier.None
                ElseIf rdbMonthNth.Checked Then
                    ' The Nth-weekday monthly pattern is saved with frequency 1, whatever the
                    ' spinner shows.
                    recurSpecValues.Frequency = 1
                    ' Maps the combo value back to a day. The seven named-day values become a
                    ' named ActivityRecurDay, and the three combined masks become typed Weekday,
                    ' Day or WeekendDay. A value matching none of the cases leaves Day unset.
                    Select Case cboMonthlyDayWeek.SelectedValue
                        Case Act.Framework.Activities.ActivityRecurNamedDay.Sunday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Monday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Tuesday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Wednesday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Thursday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Friday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Saturday
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(CInt(cboMonthlyDayWeek.SelectedValue), False)
                        Case weekDayOption
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.WeekDay)
                        Case dayOption
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.Day)
                        Case weekEndDayOption
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.WeekendDay)
                    End Select
                    ' The occurrence (first…last) is taken directly from the combo's enum value.
                    recurSpecValues.Modifier = cboMonthlyOccurrence.SelectedValue
                End If

                If rdbNoEndDate.Checked Then
                    recurSpecValues.EndDate = Activity.RecurSpec.EndDate
                    recurSpecValues.IsEndless = True
                Else
                    recurSpecValues.EndDate = jccRecurrenceEndDate.Value
                    recurSpecValues.IsEndless = False
                End If
                ' A monthly pattern stores no month.
                recurSpecValues.Month = 0
            ElseIf rdbYearly.Checked Then

                recurSpecValues.Period = Act.Framework.Activities.ActivityRecurPeriod.Yearly

                If rdbMonthOfYear.Checked Then
                    ' As in the monthly branch, the frequency is read from the daily spinner,
                    ' which mirrors the yearly one.
                    recurSpecValues.Frequency = Convert.ToInt32(numDailyInterval.Value)
                    iDay = 1
                    iDay = DirectCast(cboYearlyDayOfMonth.SelectedValue, Integer)
                    recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(iDay)
                    recurSpecValues.Modifier = Act.Framework.Activities.ActivityRecurModifier.None

                    ' The month number 1 to 12 comes from the month-of-year combo values.
                    recurSpecValues.Month = cboMonthOfYear.SelectedValue
                ElseIf rdbYearNth.Checked Then

                    ' The Nth-weekday yearly pattern uses the yearly spinner for its frequency.
                    ' Its day mapping matches the monthly Select Case above, and its month and
                    ' occurrence come from the yearly Nth combos.
                    recurSpecValues.Frequency = Convert.ToInt32(numYearlyInterval.Value)
                    Select Case cboYearlyDayOfWeek.SelectedValue
                        Case Act.Framework.Activities.ActivityRecurNamedDay.Sunday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Monday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Tuesday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Wednesday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Thursday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Friday, _
                        Act.Framework.Activities.ActivityRecurNamedDay.Saturday
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(CInt(cboYearlyDayOfWeek.SelectedValue), False)
                        Case weekDayOption
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.WeekDay)
                        Case dayOption
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.Day)
                        Case weekEndDayOption
                            recurSpecValues.Day = New Act.Framework.Activities.ActivityRecurDay(Act.Framework.Activities.ActivityRecurTypedDay.WeekendDay)
                    End Select
                    recurSpecValues.Month = cboMonthOfYearNth.SelectedValue
                    recurSpecValues.Modifier = cboYearlyOccurrence.SelectedValue
                End If

                If rdbNoEndDate.Checked Then
                    recurSpecValues.EndDate = Activity.RecurSpec.EndDate
                    recurSpecValues.IsEndless = True
                Else
                    recurSpecValues.EndDate = jccRecurrenceEndDate.Value
                    recurSpecValues.IsEndless = False
                End If
            End If


            ' The series question is considered only when the new spec differs from
            ' PreEditRecurSpec. It is asked when the pre-edit spec had a period and the activity's
            ' current spec has period None. Cancel returns False before anything is copied.
            ' Otherwise the dialog's isApplyToAll picks NotSet (whole series) or OnlyThisOne.
            If Not recurSpecValues.Equals(Activity.PreEditRecurSpec) Then

                If Not Activity.PreEditRecurSpec.Period = Act.Framework.Activities.ActivityRecurPeriod.None And Activity.RecurSpec.Period = Act.Framework.Activities.ActivityRecurPeriod.None Then
                    Activity.RecurChangeOption = Act.Framework.Activities.RecurringChangeOption.OnlyThisOne
                    Dim frmRecurChangeOp As New frmRecurringActivityEdit
                    If frmRecurChangeOp.ShowDialog() = DialogResult.Cancel Then
                        Return False
                    Else
                        If frmRecurChangeOp.isApplyToAll Then
                            Activity.RecurChangeOption = Act.Framework.Activities.RecurringChangeOption.NotSet
                        Else
                            Activity.RecurChangeOption = Act.Framework.Activities.RecurringChangeOption.OnlyThisOne
                        End If
                    End If
                End If
            End If

            ' IsEndless is recomputed from the no-end-date radio after every branch. For Once this
            ' replaces the True set above. Example: Once with the end-date option still checked
            ' saves IsEndless as False.
            recurSpecValues.IsEndless = rdbNoEndDate.Checked
            If Not recurSpecValues.Period = Act.Framework.Activities.ActivityRecurPeriod.None Then
                If Activity.UniversalOccurenceDateChanged Then

                End If
            End If
            Activity.RecurChangeOption = Act.Framework.Activities.RecurringChangeOption.NotSet

            ' Updates the activity's existing RecurSpec object field by field rather than
            ' replacing it. Any other holder of that same object sees the new values.
            Activity.RecurSpec.Day = recurSpecValues.Day
            Activity.RecurSpec.DayType = recurSpecValues.DayType
            Activity.RecurSpec.EndDate = recurSpecValues.EndDate
            Activity.RecurSpec.Frequency = recurSpecValues.Frequency
            Activity.RecurSpec.IsEndless = recurSpecValues.IsEndless
            Activity.RecurSpec.Modifier = recurSpecValues.Modifier
            Activity.RecurSpec.Month = recurSpecValues.Month
            Activity.RecurSpec.Period = recurSpecValues.Period

            Return True

        Catch ex As Exception
            LogError.Write(ex, "UpdateActivityRecurSpec")

        End Try
        ' Reached only when an exception was caught and logged. The fields copied before the
        ' failure stay changed.
        Return False
    End Function

  ''' <summary>
  ''' Keeps at least one weekday checked. The mask of checked days is summed, and if it is 0 the box
  ''' that just changed is checked again. Example: with only Tuesday checked, unchecking Tuesday
  ''' gives 0, so Tuesday is re-checked. This also applies to changes made in SelectDaysOfWeek.
  ''' </summary>
  Private Sub chDOW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMonday.CheckedChanged, chkTuesday.CheckedChanged, chkWednesday.CheckedChanged, chkThursday.CheckedChanged, chkFriday.CheckedChanged, chkSaturday.CheckedChanged, chkSunday.CheckedChanged

    Try
      Dim iCurrentDOW As Integer

      iCurrentDOW = IIf(chkMonday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Monday, 0) + _
        IIf(chkTuesday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Tuesday, 0) + _
        IIf(chkWednesday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Wednesday, 0) + _
        IIf(chkThursday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Thursday, 0) + _
        IIf(chkFriday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Friday, 0) + _
        IIf(chkSaturday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Saturday, 0) + _
        IIf(chkSunday.Checked, Janus.Windows.Schedule.ScheduleDayOfWeek.Sunday, 0)

      If iCurrentDOW = 0 Then
        ' revert back
        CType(sender, Janus.Windows.EditControls.UICheckBox).Checked = True
      End If
    Catch ex As Exception
      ' A failure, for example a sender that is not a Janus UICheckBox, is logged, and the boxes
      ' stay as they are.
      LogError.Write(ex, "chDOW_CheckedChanged")

    End Try
  End Sub
#End Region

End Class
