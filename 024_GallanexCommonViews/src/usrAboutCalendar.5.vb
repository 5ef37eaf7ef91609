' Copies stored calendar preferences into the controls and font fields of the usrAboutCalendar
' options control. LoadPreferences reads each setting as a string through PreferencesCVP.GetValue.
' It turns flags into check states by comparing against literals such as "TRUE" or "FALSE", and it
' relies on implicit string-to-number conversion for sizes, minutes, indexes and ARGB colors. It
' also fills shared fields: the XML-backed data sets, the screen and print fonts, and
' sDescriptionMembers. The screen fonts must exist before the print-font fallback clones them, and
' change handlers are attached only after the controls hold their loaded values, so loading does
' not fire them.
#Region " Imports "

Imports Gallanex.Common.gDataBinding
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Diagnostics

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Globalization.CultureInfo

Imports Act.Framework
Imports Act.Framework.Preferences
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Act.Framework.Data
Imports Act.Framework.Extension
Imports Act.Framework.View.Base
Imports Act.Framework.View.Resources

Imports Gallanex.Common.Toolkit.Views
Imports Act.Framework.View.Interface
Imports Act.Framework.Extension.Interface
Imports Gallanex.Common.Extensions
Imports Gallanex.Common.Extensions.Interface
Imports Act.Framework.Entities
Imports Act.Framework.Content.Base

Imports Act.Shared.Collections

Imports Act.Framework.Current
Imports Act.Framework.Preferences.Preferences
Imports Act.Framework.Preferences.Base

Imports Act.Framework.Config
Imports System.ComponentModel


Imports Janus.Windows.Schedule
Imports Janus.Windows.Schedule.Designer
Imports Act.Framework.Activities
Imports Janus.Data
Imports Act.Framework.Data.Base
Imports Act.Framework.Data.Schema
Imports Act.Framework.Data.Enumerations
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.EditControls
Imports Act.Framework.Content


Imports Gallanex.Common.Views.DDE

Imports Jan = Janus.Windows
Imports Act.Framework.Email.Base

#End Region

Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

#Region " LoadPreferences "

    ''' <summary>
    ''' Runs two independent Try blocks. The first covers the data sets, folders and column designer
    ''' and logs under "LoadPreferences:ColumnDesigner"; a failure there still lets the second block
    ''' run. Within each block, the first exception skips every remaining step of that block,
    ''' including, in the second block, the AddHandler calls at its end.
    ''' </summary>
    Public Sub LoadPreferences()

        'newer
        Try

            'text fields 
            oDSSubEntities = PreferencesToolkit.GetSubEntitiesDataSet(HostFramework)
            'cboProjectCustomTable

            odsResouces = LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarResources)
            'lbResources
            odsPriorities = LoadCalendarPrioritiesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarPriorities)
            'lbPriorities
            odsTypes = LoadActivityTypesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarTypes, False)
            'lbCalendarTypes
            odsAvailUsers = LoadCalendarAvailUsersFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarAvailUsers)
            'lbResourceUsers

            oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)

            ' Called once all five XML-backed data sets, including oDSCalendarGoogle, have been
            ' assigned to their fields.
            Me.CreateHolidayColors()

            'folders
            UiChkSharedPreferences.Checked = PreferencesCVP.SharedPreferences
            ' The folder text box shows only the path for the current mode: the shared folder when
            ' shared preferences are on, otherwise the per-user PreferenceFolder.
            If PreferencesCVP.SharedPreferences Then
                Me.txtPreferenceFolderPaths.Text = PreferencesCVP.PreferenceFolderShared
            Else
                Me.txtPreferenceFolderPaths.Text = PreferencesCVP.PreferenceFolder
            End If
            ' IIf yields CheckState.Checked or Unchecked, which convert to the Boolean Checked
            ' property through their integer values 1 and 0. Like most flags here, only the exact
            ' string "TRUE" checks the box, so an empty or missing value leaves it unchecked. The
            ' gradient-fill option just below works the other way round and is unchecked only by
            ' an exact "FALSE".
            UiChkMasterSwitch.Checked = IIf(PreferencesCVP.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked) 'boolean
            UiChkFloat.Checked = IIf(PreferencesCVP.GetValue("FormFloat") = "TRUE", CheckState.Checked, CheckState.Unchecked) 'boolean

            'Designer options
            UiChkGradientFill.Checked = IIf(PreferencesCVP.GetValue("Calendar.UseGradientFill") = "FALSE", False, True) 'boolean

            ' Called after the gradient-fill box is set and after oDSCalendarGoogle has been
            ' loaded above.
            BindGoogleCalendar()

            'columns display
            If PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                uiChkColumnsOnMonthly.Checked = True
            Else
                uiChkColumnsOnMonthly.Checked = False
            End If

            If PreferencesCVP.GetValue("Calendar.MultipleColumns.TaskList.Filter") = "TRUE" Then
                uiChkColumnsTaskListFilter.Checked = True
            Else
                uiChkColumnsTaskListFilter.Checked = False
            End If

            If PreferencesCVP.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                uiChkOnlyActiveUsers.Checked = True
            Else
                uiChkOnlyActiveUsers.Checked = False
            End If

            ' The column-grouping mode is held in one string. "FALSE" selects UiRadioAll, while
            ' "USER", "RESOURCE", "TYPE" and "PRIORITYNAME" each select their own radio button.
            ' The comparison is case-sensitive, so a value such as "user" falls into the final
            ' Else.
            Dim sCalendarMultipleColumns As String = PreferencesCVP.GetValue("Calendar.MultipleColumns")

            ' lbOrder and its move buttons are enabled only for the four named grouping modes. The
            ' "FALSE" branch and the Else fallback both disable them, so reordering columns needs
            ' one of those modes.
            If sCalendarMultipleColumns = "FALSE" Then
                UiRadioAll.Checked = True
                Me.lbOrder.Enabled = False
                Me.uiBtnColumnsMoveUp.Enabled = False
                Me.uiBtnColumnsMoveDown.Enabled = False

            ElseIf sCalendarMultipleColumns = "USER" Then
                UiRadioUser.Checked = True
                Me.lbOrder.Enabled = True
                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True
            ElseIf sCalendarMultipleColumns = "RESOURCE" Then
                UiRadioResources.Checked = True
                Me.lbOrder.Enabled = True
                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True
            ElseIf sCalendarMultipleColumns = "TYPE" Then
                UiRadioType.Checked = True
                Me.lbOrder.Enabled = True
                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True
            ElseIf sCalendarMultipleColumns = "PRIORITYNAME" Then
                UiRadioPriorityName.Checked = True
                Me.lbOrder.Enabled = True
                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True
            Else
                UiRadioAll.Checked = True
                Me.lbOrder.Enabled = False
                Me.uiBtnColumnsMoveUp.Enabled = False
                Me.uiBtnColumnsMoveDown.Enabled = False
            End If
            ' Three more flags that only an exact "TRUE" checks.
            UiChkWeekMonthUniqCalendar.Checked = IIf(PreferencesCVP.GetValue("Calendar.MultipleViews") = "TRUE", True, False)
            UiChkDisplayUnAssignedColumn.Checked = IIf(PreferencesCVP.GetValue("Calendar.DisplayUnAssignedColumn") = "TRUE", True, False)

            UiChkDisplayMultipleResources.Checked = IIf(PreferencesCVP.GetValue("Calendar.MultipleResources") = "TRUE", True, False)

            ' Runs last in this block, after the grouping radio button and the enabled state of
            ' lbOrder are set.
            LoadListBoxOrder()

        Catch ex As Exception

            ' Logs and continues, so the timeline block below still runs even if anything above
            ' failed.
            LogError.Write(ex, "LoadPreferences:ColumnDesigner")
        End Try

        'calendar timeline 

        Try

            'Calendar Timeline
            Me.chkAutoAdjustTimeline.Checked = IIf(PreferencesCVP.GetValue("Calendar.AutoAdjustTimeline") = "TRUE", CheckState.Checked, CheckState.Unchecked)
            ' The timeline, project-table and field drop-downs are filled before any saved
            ' selection is applied to them, such as the cboProjectCustomTable match further down.
            Me.PopulateDropDownTimeLine()


            'Project Table   
            ' If the Project Extension built structure is not installed 
            'then the project table can not be configured
            Me.PopulateDropDownCustomTable()

            'Project Project Table Extended Fields

            Me.PopulateDropDownCustomFields()
            Me.PopulateDropDownContactFields()

            ' Both activity-type grids are bound before the extension check below, which restyles
            ' column index 1 of each grid's root table.
            Me.BindTypesEditForms()
            Me.BindTypesProjects()

            ' Without the extended custom tables, the project groups are disabled, column index 1
            ' of both grids is grayed, and btnAddTable is shown. In that branch the project and
            ' deduct switches are not read from preferences, and their change handlers are never
            ' attached.
            If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) <> True Then
                Me.gpBoxProjectTable.Enabled = False
                Me.gpBoxProjectEditActivity.Enabled = False
                Me.GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Gray
                Me.GridEXActivityTypesEdit.RootTable.Columns(1).CellStyle.ForeColor = Color.Gray
                Me.btnAddTable.Visible = True
            Else

                ' Project.Switch sets the enabled state of the table combo, the project grid and
                ' both table buttons together. "TRUE" enables all of them and colors column 1
                ' black; any other value disables all of them and grays it.
                If PreferencesCVP.GetValue("Project.Switch") = "TRUE" Then
                    Me.chkProjectMasterSwitch.CheckState = CheckState.Checked
                    Me.cboProjectCustomTable.Enabled = True
                    Me.GridEXActivityTypesProjects.Enabled = True
                    Me.GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Black
                    Me.uiBtnTableStructure.Enabled = True
                    Me.uiBtnDataEntry.Enabled = True
                Else
                    Me.chkProjectMasterSwitch.CheckState = CheckState.Unchecked
                    Me.cboProjectCustomTable.Enabled = False
                    Me.GridEXActivityTypesProjects.Enabled = False
                    Me.GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Gray
                    Me.uiBtnTableStructure.Enabled = False
                    Me.uiBtnDataEntry.Enabled = False
                End If

                ' Attached only after the check state is set from preferences, so the load itself
                ' does not raise chkProjectMasterSwitch_CheckedChanged.
                AddHandler chkProjectMasterSwitch.CheckedChanged, AddressOf chkProjectMasterSwitch_CheckedChanged

                ' The deduct switch follows the same "TRUE"-only rule and, like the project
                ' switch, gets its handler only after its state is loaded.
                If PreferencesCVP.GetValue("Project.Deduct.Switch") = "TRUE" Then
                    Me.chkDeductMasterSwitch.CheckState = CheckState.Checked
                Else
                    Me.chkDeductMasterSwitch.CheckState = CheckState.Unchecked
                End If

                AddHandler chkDeductMasterSwitch.CheckedChanged, AddressOf chkDeductMasterSwitch_CheckedChanged

                'Deduct

                'EntityNameProject
                If Not EntityNameProject = String.Empty Then

                    ' Finds the combo entry whose Name equals EntityNameProject by counting
                    ' positions, because the match is on a property of each item rather than on
                    ' the item itself. Item is late-bound, so each entry must expose a Name
                    ' member. If no entry matches, the combo keeps whatever selection it had.
                    ' Example: with items named A, B and C and EntityNameProject = "C", i reaches
                    ' 2 and SelectedIndex becomes 2.
                    Dim i As Integer = 0
                    For Each Item In Me.cboProjectCustomTable.Items
                        If Item.Name = EntityNameProject Then
                            Me.cboProjectCustomTable.SelectedIndex = i
                            Exit For
                        End If
                        i = i + 1
                    Next

                End If

                ' Hooked only after the saved table is selected, so the pre-selection does not run
                ' cboProjectCustomTable_SelectedIndexChanged.
                AddHandler cboProjectCustomTable.SelectedIndexChanged, AddressOf cboProjectCustomTable_SelectedIndexChanged

            End If

            'Calendar Stop Mouse Drag or Doubleclick activity create
            'Calendar.StopMouseDrag
            'Calendar.MouseDoubleClick
            'Calendar.MouseDoubleClickActivityType
            'Calendar.MouseDrag.ActivityType
            Me.chkAppointmentStopDrag.Checked = IIf(PreferencesCVP.GetValue("Schedule.StopMouseDrag") = "TRUE", True, False)

            ' Flags for creating an activity by double-click or by drag. The activity type each
            ' one uses is chosen in the combos filled below.
            Me.chkMouseDoubleClick.Checked = IIf(PreferencesCVP.GetValue("Schedule.MouseDoubleClick") = "TRUE", True, False)
            Me.chkMouseDrag.Checked = IIf(PreferencesCVP.GetValue("Schedule.MouseDrag") = "TRUE", True, False)

            ' Both combos are cleared and refilled with the same activity-type names, so a repeat
            ' call does not duplicate entries and the saved names can be matched by value.
            Dim arrAtypeActivityTypes As ActivityType() = Me.HostFramework.Activities.GetActivityTypes(False)

            Me.cboMouseDoubleClick.Items.Clear()
            Me.cboMouseDrag.Items.Clear()

            For Each objActivityType As ActivityType In arrAtypeActivityTypes
                Me.cboMouseDoubleClick.Items.Add(objActivityType.Name)
                Me.cboMouseDrag.Items.Add(objActivityType.Name)
            Next

            ' The selection is made by the stored name string, so that string must match an
            ' activity type name exactly as GetActivityTypes returned it.
            Me.cboMouseDoubleClick.SelectedItem = PreferencesCVP.GetValue("Schedule.MouseDoubleClickActivityType")

            Me.cboMouseDrag.SelectedItem = PreferencesCVP.GetValue("Schedule.MouseDragActivityType")

            'Calendar.AllowDrop
            Me.chkAllowDrop.Checked = IIf(PreferencesCVP.GetValue("Calendar.AllowDrop") = "TRUE", True, False)
            'Schedule.WorkWeek.Friday
            'Schedule.WorkWeek.Monday
            'Schedule.WorkWeek.Saturday
            'Schedule.WorkWeek.Sunday
            'Schedule.WorkWeek.Thursday
            'Schedule.WorkWeek.Tuesday
            'Schedule.WorkWeek.Wednesday
            ''''''''''''''''''''''''''''''''''''''''''''''''''

            'Bolden dates
            'Calendar.BoldDatesMode
            Me.chkBolden.Checked = IIf(PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE", True, False)

            ' if use week numbers
            'Calendar.WeekNumbers
            Me.chkWeekNumbers.Checked = IIf(PreferencesCVP.GetValue("Calendar.WeekNumbers") = "TRUE", True, False)


            'Calendar.SelectionStyle
            Me.chkSelectionStyle.Checked = IIf(PreferencesCVP.GetValue("Calendar.SelectionStyle") = "FREE", True, False)

            ' workweek options
            'Schedule.WorkWeek
            Me.chkMonday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE", True, False)
            ' Each work-week day has its own key and is checked only by "TRUE", so a day with no
            ' stored value is left unchecked.
            Me.chkTuesday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE", True, False)
            Me.chkWednesday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE", True, False)
            Me.chkThursday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE", True, False)
            Me.chkFriday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE", True, False)
            Me.chkSaturday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE", True, False)
            Me.chkSunday.Checked = IIf(PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE", True, False)


            ' first day of week

            Dim sCalendarFirstDayOfWeek As String = PreferencesCVP.GetValue("Calendar.FirstDayOfWeek")

            ' Stored digits run from "0" for Monday to "6" for Sunday, unlike .NET DayOfWeek,
            ' where 0 is Sunday. "7" and any other value, including an empty one, select
            ' CalendarDayOfWeek.Default.
            If sCalendarFirstDayOfWeek = "0" Then          'Monday
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Monday
            ElseIf sCalendarFirstDayOfWeek = "1" Then       'Tuesday
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Tuesday
            ElseIf sCalendarFirstDayOfWeek = "2" Then       'Wednesday
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Wednesday
            ElseIf sCalendarFirstDayOfWeek = "3" Then       'Thursday
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Thursday
            ElseIf sCalendarFirstDayOfWeek = "4" Then       'Friday
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Friday
            ElseIf sCalendarFirstDayOfWeek = "5" Then       'Saturday
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Saturday
            ElseIf sCalendarFirstDayOfWeek = "6" Then       'Sunday
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Sunday
            ElseIf sCalendarFirstDayOfWeek = "7" Then       'Default for 7
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Default
            Else
                Me.cboFirstDay.SelectedItem = CalendarDayOfWeek.Default
            End If
            'Calendar.FirstDayOfWeek

            Dim sCalendarFirstWeekOfMonth As String = PreferencesCVP.GetValue("Calendar.FirstWeekOfyear")

            ' For "0" to "2" the stored digit is used directly as the combo index; anything else,
            ' including an empty value, selects index 0.
            If sCalendarFirstWeekOfMonth = "0" Then
                Me.cboFirstWeek.SelectedIndex = 0
            ElseIf sCalendarFirstWeekOfMonth = "1" Then
                Me.cboFirstWeek.SelectedIndex = 1
            ElseIf sCalendarFirstWeekOfMonth = "2" Then
                Me.cboFirstWeek.SelectedIndex = 2
            Else
                Me.cboFirstWeek.SelectedIndex = 0
            End If

            'Calendar.HourFormat

            Dim sCalendarHourFormat As String = PreferencesCVP.GetValue("Calendar.HourFormat")

            ' Same pattern as the first-week setting: "0" to "3" map straight to indexes 0 to 3,
            ' and any other value falls back to index 0.
            If sCalendarHourFormat = "0" Then
                Me.cboHourFormat.SelectedIndex = 0
            ElseIf sCalendarHourFormat = "1" Then
                Me.cboHourFormat.SelectedIndex = 1
            ElseIf sCalendarHourFormat = "2" Then
                Me.cboHourFormat.SelectedIndex = 2
            ElseIf sCalendarHourFormat = "3" Then
                Me.cboHourFormat.SelectedIndex = 3
            Else
                Me.cboHourFormat.SelectedIndex = 0
            End If

            'Schedule.WorkStartTime

            If PreferencesCVP.GetValue("Schedule.WorkStartTime") <> String.Empty Then
                ' The stored value is a count of minutes after midnight, converted implicitly from
                ' the string and added to Date.Today. For example, "540" gives today at 09:00.
                Me.clcStartTime.Value = Date.Today.Date.AddMinutes(PreferencesCVP.GetValue("Schedule.WorkStartTime"))
            Else
                ' With no stored value, the start time defaults to 480 minutes after midnight,
                ' which is 08:00.
                Me.clcStartTime.Value = Date.Today.Date.AddMinutes(480)
            End If

            ' The end time uses the same minutes-after-midnight encoding, and its fallback of 1020
            ' minutes is 17:00.
            If PreferencesCVP.GetValue("Schedule.WorkEndTime") <> String.Empty Then
                Me.clcEndTime.Value = Date.Today.Date.AddMinutes(PreferencesCVP.GetValue("Schedule.WorkEndTime"))
            Else
                Me.clcEndTime.Value = Date.Today.Date.AddMinutes(1020)
            End If

            'calendar visible times 
            'Schedule.DayEndTime
            'Schedule.DayStartTime

            If PreferencesCVP.GetValue("Schedule.DayStartTime") <> String.Empty Then
                ' The stored value is the combo index itself, converted implicitly from the
                ' string. An empty start value selects index 7, and an empty end value below
                ' selects index 19.
                Me.cboDayStartHour.SelectedIndex = PreferencesCVP.GetValue("Schedule.DayStartTime")
            Else
                Me.cboDayStartHour.SelectedIndex = 7
            End If

            If PreferencesCVP.GetValue("Schedule.DayEndTime") <> String.Empty Then
                Me.cboDayEndHour.SelectedIndex = PreferencesCVP.GetValue("Schedule.DayEndTime")
            Else
                Me.cboDayEndHour.SelectedIndex = 19
            End If

            ' When Schedule.Interval is empty, the track bar keeps its current value, but
            ' SetLabelTimeIncrements still runs afterwards.
            If PreferencesCVP.GetValue("Schedule.Interval") <> String.Empty Then

                Dim sCalendarInterval As String = PreferencesCVP.GetValue("Schedule.Interval")

                ' Interval names map to track-bar positions 0 to 5 in ascending order: five, ten,
                ' fifteen, twenty, thirty and sixty minutes. An unrecognized name selects position
                ' 3, the same as TwentyMinutes.
                If sCalendarInterval = "FiveMinutes" Then
                    uitbarTimeIncrements.Value = 0
                ElseIf sCalendarInterval = "TenMinutes" Then
                    uitbarTimeIncrements.Value = 1
                ElseIf sCalendarInterval = "FifteenMinutes" Then
                    uitbarTimeIncrements.Value = 2
                ElseIf sCalendarInterval = "TwentyMinutes" Then
                    uitbarTimeIncrements.Value = 3
                ElseIf sCalendarInterval = "ThirtyMinutes" Then
                    uitbarTimeIncrements.Value = 4
                ElseIf sCalendarInterval = "SixtyMinutes" Then
                    uitbarTimeIncrements.Value = 5
                Else
                    uitbarTimeIncrements.Value = 3
                End If

            End If

            ' Called after the track-bar value is settled, whichever branch set it.
            Me.SetLabelTimeIncrements()

            If PreferencesCVP.GetValue("Schedule.TimeFormat") <> String.Empty Then
                ' Both the short form "12" and the name "TwelveHours" select the 12-hour button,
                ' and any other non-empty value selects 24-hour. An empty value leaves both
                ' buttons as they were.
                If PreferencesCVP.GetValue("Schedule.TimeFormat") = "12" Or PreferencesCVP.GetValue("Schedule.TimeFormat") = "TwelveHours" Then
                    radBtn12.Checked = True
                Else
                    radBtn24.Checked = True
                End If
            End If

            'Hide the time in the appointment room 
            If PreferencesCVP.GetValue("Schedule.HideTime") = "TRUE" Then
                Me.UiChkHideTime.Checked = True
            Else
                Me.UiChkHideTime.Checked = False
            End If

            'Hide the Icon and time in the appointment room 
            Me.UiChkHideIconAndText.Checked = IIf(PreferencesCVP.GetValue("Schedule.HideIconAndText") = "TRUE", True, False)

            ' An empty row height or one of "-1" is skipped, leaving the track bar at its current
            ' value. Any other string is converted implicitly to the track-bar value.
            If PreferencesCVP.GetValue("Schedule.RowHeight") <> String.Empty Then
                If Not PreferencesCVP.GetValue("Schedule.RowHeight") = "-1" Then
                    uitbarAppointmentHeight.Value = PreferencesCVP.GetValue("Schedule.RowHeight")
                End If
            End If

            ' Banner height and weeks-per-month are applied only when present; otherwise their
            ' track bars keep their current values.
            If PreferencesCVP.GetValue("Schedule.MaxAllDayRows") <> String.Empty Then
                uitbarBannerHeight.Value = PreferencesCVP.GetValue("Schedule.MaxAllDayRows")
            End If

            'Schedule.Month.NumberofWeeks
            If PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks") <> String.Empty Then
                uitbarNumberOfWeeks.Value = PreferencesCVP.GetValue("Schedule.Month.NumberofWeeks")
            End If

            'Schedule.UniquePanelsPosition
            Me.chkUniquePanelsPosition.Checked = IIf(PreferencesCVP.GetValue("Schedule.UniquePanelsPosition") = "TRUE", True, False)

            '''''''''''''Set fonts

            'Schedule.DayViewFont.Name
            'Schedule.DayViewFont.Size


            If PreferencesCVP.GetValue("Schedule.DayViewFont.Size") <> String.Empty Then
                ' The font style is the arithmetic sum of three IIf results. Because Bold (1),
                ' Italic (2) and Underline (4) are separate bits and Regular is 0, the sum equals
                ' combining them with Or. Example: Bold and Underline set gives 1 + 0 + 4 = 5.
                ' Only the Size key is checked for presence; the name is passed as stored and the
                ' size is converted implicitly.
                DayViewFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.DayViewFont.Name"), PreferencesCVP.GetValue("Schedule.DayViewFont.Size"), _
               IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayViewFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                GraphicsUnit.Point)
            Else
                ' With no stored size, the day-view font falls back to an 8-point default. The
                ' day, week and month fonts below repeat this pattern with their own keys.
                DayViewFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
            End If

            If PreferencesCVP.GetValue("Schedule.DayFont.Size") <> String.Empty Then
                DayFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.DayFont.Name"), PreferencesCVP.GetValue("Schedule.DayFont.Size"), _
               IIf(PreferencesCVP.GetValue("Schedule.DayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.DayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                GraphicsUnit.Point)
            Else
                DayFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
            End If

            If PreferencesCVP.GetValue("Schedule.WeekFont.Size") <> String.Empty Then
                WeekFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.WeekFont.Name"), PreferencesCVP.GetValue("Schedule.WeekFont.Size"), _
               IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.WeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                GraphicsUnit.Point)
            Else
                WeekFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
            End If

            If PreferencesCVP.GetValue("Schedule.MonthFont.Size") <> String.Empty Then
                MonthFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.MonthFont.Name"), PreferencesCVP.GetValue("Schedule.MonthFont.Size"), _
               IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.MonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                GraphicsUnit.Point)
            Else
                MonthFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
            End If

            'Schedule.SuperTooltip.Switch
            'Schedule.SuperTooltipFooterFont.Name
            'Schedule.SuperTooltipFooterFont.Size
            'Schedule.SuperTooltipFooterFont.Bold
            'Schedule.SuperTooltipFooterFont.Italic
            'Schedule.SuperTooltipFooterFont.Underline
            'Schedule.SuperTooltipFont.Name
            'Schedule.SuperTooltipFont.Size
            'Schedule.SuperTooltipFont.Bold
            'Schedule.SuperTooltipFont.Italic
            'Schedule.SuperTooltipFont.Underline

            Me.uichkUseSuperTooltips.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.Switch") <> "FALSE", True, False)
            ' The three tooltip switches invert the usual rule: any value other than an exact
            ' "FALSE", including an empty one, leaves the box checked.
            Me.uichkUseSuperTooltipsStanard.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchStandard") <> "FALSE", True, False)
            Me.uichkUseSuperTooltipsExtened.Checked = IIf(PreferencesCVP.GetValue("Schedule.SuperTooltip.SwitchExtended") <> "FALSE", True, False)

            ' Unlike the screen fonts, the two tooltip fonts are built with no presence check. An
            ' empty or non-numeric size therefore throws here, skips the rest of this Try,
            ' including every print font, and goes to the Catch.
            Try

                TooltipFooterFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Name"), PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Size"), _
                   IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                    GraphicsUnit.Point)

                TooltipFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Name"), PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Size"), _
               IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                IIf(PreferencesCVP.GetValue("Schedule.SuperTooltipFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                GraphicsUnit.Point)

                'get fonts specific for printing

                If PreferencesCVP.GetValue("Schedule.PrintDayFont.Size") <> String.Empty Then
                    ' Print fonts follow the screen-font pattern, each with its own Schedule.Print
                    ' keys and an 8-point default.
                    PrintDayFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.PrintDayFont.Name"), PreferencesCVP.GetValue("Schedule.PrintDayFont.Size"), _
                   IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDayFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                    GraphicsUnit.Point)
                Else
                    PrintDayFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size") <> String.Empty Then
                    PrintWeekFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Name"), PreferencesCVP.GetValue("Schedule.PrintWeekFont.Size"), _
                   IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintWeekFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                    GraphicsUnit.Point)
                Else
                    PrintWeekFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size") <> String.Empty Then
                    PrintMonthFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Name"), PreferencesCVP.GetValue("Schedule.PrintMonthFont.Size"), _
                   IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintMonthFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                    GraphicsUnit.Point)
                Else
                    PrintMonthFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size") <> String.Empty Then
                    PrintDateHeadingFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Name"), PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Size"), _
                   IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintDateHeadingFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                    GraphicsUnit.Point)
                Else
                    PrintDateHeadingFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size") <> String.Empty Then
                    PrintHeaderFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Name"), PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Size"), _
                   IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintHeaderFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                    GraphicsUnit.Point)
                Else
                    PrintHeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                End If

                If PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size") <> String.Empty Then
                    PrintFooterFont = New System.Drawing.Font(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Name"), PreferencesCVP.GetValue("Schedule.PrintFooterFont.Size"), _
                   IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Bold") = "TRUE", FontStyle.Bold, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Italic") = "TRUE", FontStyle.Italic, FontStyle.Regular) + _
                    IIf(PreferencesCVP.GetValue("Schedule.PrintFooterFont.Underline") = "TRUE", FontStyle.Underline, FontStyle.Regular), _
                    GraphicsUnit.Point)
                Else
                    PrintFooterFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                End If

            Catch ex As Exception

                ' On any failure in this Try, all six print fonts are replaced by copies of the
                ' screen fonts, overwriting any already built. The date heading, header and footer
                ' fonts copy DayFont. This needs DayFont, WeekFont and MonthFont to have been
                ' created above. Clone returns Object, which reaches the Font fields by implicit
                ' conversion.
                PrintDayFont = DayFont.Clone
                PrintWeekFont = WeekFont.Clone
                PrintMonthFont = MonthFont.Clone
                PrintDateHeadingFont = DayFont.Clone
                PrintHeaderFont = DayFont.Clone
                PrintFooterFont = DayFont.Clone

            End Try


            ' Calendar background 
            Try
                ' Each color sits in its own Try, so one bad value affects only its own button.
                ' The stored string is an ARGB integer converted implicitly for Color.FromArgb. An
                ' empty or non-numeric value throws and selects the fallback.
                Me.UiColorButtonDay.SelectedColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor"))
            Catch ex As Exception
                Me.UiColorButtonDay.SelectedColor = Color.White
            End Try

            Try
                Me.UiColorButtonDayNon.SelectedColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.NonWorkingHourBackgroundStyle.BackColor"))
            Catch ex As Exception
                ' Non-working hours and alternating month days fall back to fixed ARGB values
                ' instead of white.
                Me.UiColorButtonDayNon.SelectedColor = Color.FromArgb(-526345)
            End Try

            Try
                Me.UiColorButtonWeek.SelectedColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor"))
            Catch ex As Exception
                Me.UiColorButtonWeek.SelectedColor = Color.White
            End Try

            Try
                Me.UiColorButtonMonth.SelectedColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor"))
            Catch ex As Exception
                Me.UiColorButtonMonth.SelectedColor = Color.White
            End Try

            Try
                Me.UiColorButtonMonthAlt.SelectedColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.AlternatingMonthDaysFormatStyle.BackColor"))
            Catch ex As Exception
                Me.UiColorButtonMonthAlt.SelectedColor = Color.FromArgb(-1644826)
            End Try


            'New Lables 
            Try
                ' These labels reuse the day, week and month keys read above but share a single
                ' Try. One failed conversion therefore sets all three labels to white, even those
                ' already set from valid values.
                Me.lblDayColor.BackColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.WorkingHourBackgroundStyle.BackColor"))
                Me.lblWeekColor.BackColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.WeekDaysBackgroundStyle.BackColor"))
                Me.lblMonthColor.BackColor = Color.FromArgb(PreferencesCVP.GetValue("Schedule.MonthDaysFormatStyle.BackColor"))
            Catch ex As Exception
                Me.lblDayColor.BackColor = Color.White
                Me.lblWeekColor.BackColor = Color.White
                Me.lblMonthColor.BackColor = Color.White
            End Try

            'Schedule.CompressWeenEnds         
            If PreferencesCVP.GetValue("Schedule.CompressWeenEnds") = "TRUE" Then
                Me.chkCompressWeenEnds.Checked = True
            Else
                Me.chkCompressWeenEnds.Checked = False
            End If

            'Calendar.AutoRefresh
            'Calendar.AutoRefreshMinutes
            Me.chkAutoRefresh.Checked = IIf(PreferencesCVP.GetValue("Calendar.AutoRefresh") = "TRUE", True, False)

            ' The refresh interval is applied to the track bar only when a value is stored.
            If PreferencesCVP.GetValue("Calendar.AutoRefreshMinutes") <> String.Empty Then
                uitbarTimerInterval.Value = PreferencesCVP.GetValue("Calendar.AutoRefreshMinutes")
            End If

            'Schedule.ACTInvitation
            'Calendar.ACTInvitationAccept
            'Calendar.ACTInvitationAlwaysAccept
            'Calendar.ACTInvitationAlwaysCreateActivity
            'Calendar.ACTInvitationAlwaysShow
            'Calendar.ACTInvitationStatus
            'Calendar.ACTInvitationAccepted
            'Calendar.ACTInvitationTentative 
            'Branding.ActivityInvitationAcceptInstructions
            'Branding.ActivityInvitationInstructions
            'Branding.ActivityInvitationTentativeInstructions

            Me.chkInvitationShow.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysShow") = "TRUE", True, False)
            ' The invitation flags follow the "TRUE"-only rule.
            Me.chkInvitationAccept.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAlwaysAccept") = "TRUE", True, False)
            Me.chkInvitationStatus.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationStatus") = "TRUE", True, False)
            Me.ChkInvitationAcceptedColor.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationAccepted") = "TRUE", True, False)
            Me.ChkInvitationTentativeColor.Checked = IIf(PreferencesCVP.GetValue("Calendar.ACTInvitationTentative") = "TRUE", True, False)

            ' Only an empty value uses the fallback, whose ARGB number is written as a string and
            ' converted implicitly like a stored value. A non-empty value that is not a number is
            ' not caught here and ends the block through the outer Catch.
            If PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor") = String.Empty Then
                Me.lblBkgAcceptedColor.BackColor = Color.FromArgb("-5512063")
            Else
                Me.lblBkgAcceptedColor.BackColor = Color.FromArgb(PreferencesCVP.GetValue("Calendar.ACTInvitationAcceptedColor"))
            End If

            If PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor") = String.Empty Then
                Me.lblBkgTentativeColor.BackColor = Color.FromArgb("-786188")
            Else
                Me.lblBkgTentativeColor.BackColor = Color.FromArgb(PreferencesCVP.GetValue("Calendar.ACTInvitationTentativeColor"))
            End If

            ' assamble calendar description members string 
            Me.sDescriptionMembers = PreferencesCVP.GetValue("Schedule.DescriptionMembers")

            'add the handlers for changes with controls after database connection object set 

            AddHandler lbOrder.SelectedIndexChanged, AddressOf lbOrder_SelectedIndexChanged


            ' lbOrder and all five grouping radios get their handlers only after their state was
            ' set earlier, so loading does not run lbOrder_SelectedIndexChanged or
            ' UiRadio_CheckedChanged. The radios share one handler. These AddHandler calls are
            ' reached only if every earlier step of this block succeeded.
            AddHandler UiRadioAll.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler UiRadioUser.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler UiRadioResources.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler UiRadioType.CheckedChanged, AddressOf UiRadio_CheckedChanged
            AddHandler UiRadioPriorityName.CheckedChanged, AddressOf UiRadio_CheckedChanged

        Catch ex As Exception
            ' A failure anywhere in the second block is logged under "LoadPreferences", and the
            ' method then returns normally.
            LogError.Write(ex, "LoadPreferences")
        End Try

    End Sub

#End Region

End Class
