' Colours the calendar control and seeds its default settings. SetTheme reads the theme switch and
' three colours from the shared Preferences store, then paints the six filter grids, the header
' panel and the toolbar buttons with either the fixed ThemeOff colours or the stored theme
' colours. Only after painting does it hand Preferences to the embedded task list and redraw the
' calendar. SetDefaultPresix = SetDefaultPreferences writes starting values into a second store,
' PreferencesCVP, for any calendar key that is still empty, and never overwrites a value already
' there. Both methods log any exception under their own tag and do not rethrow it, so callers
' carry on as if they had succeeded.
Imports System
Imports System.Data.SqlClient
Imports System.Globalization
Imports Gallanex.UI.Designer
Imports Gallanex.UI.Mail
Imports DevExpress.XtraGauges
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views.Formulas
Imports Gallanex.Common.Views.Documents
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Dashboards
Imports Janus.Windows.TimeLine
Imports Janus.Windows.GridEX
Imports DevExpress.Utils.Menu
Imports DevExpress.Printing
Imports DevExpress.XtraBars
Imports DevExpress.XtraReports.UI
Imports Janus.Windows.UI.CalendarCombo
Imports Gallanex.Common.GridEx
Imports DevExpress.XtraBars.Docking

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Public Sub ApplyTheme(ByVal UsrViewCalendar As UsrViewCalendar)

    End Sub

    ''' <summary>
    ''' Applies either the theme colours or the neutral ThemeOff colours to the six filter grids,
    ''' the header panel and eighteen toolbar buttons, then reloads the task list and calendar. An
    ''' exception from any step is logged, leaving the controls partly coloured and the calendar
    ''' not refreshed.
    ''' </summary>
    Private Sub SetTheme()
        Try
            ' ThemeStatus is True only when the stored text is exactly "TRUE", because the
            ' comparison is case-sensitive and the value is not upper-cased first. "True" or
            ' "true" therefore turn the theme off. If GetValue returned Nothing, ToString would
            ' throw, and the Catch would skip everything that follows.
            ThemeStatus = IIf(Preferences.GetValue("Theme.ThemeStatus").ToString = "TRUE", True, False)
            ' The colour strings are upper-cased before ColorFromString parses them. All three
            ' colours are read before the branch, even when the theme is off. A colour string that
            ' cannot be parsed therefore aborts the method before any control changes, including
            ' on the ThemeOff path.
            ThemeBackgroundColor = Colors.ColorFromString(Preferences.GetValue("Theme.BackColor").ToString.ToUpper)
            ThemeForeGroundColor = Colors.ColorFromString(Preferences.GetValue("Theme.ForeColor").ToString.ToUpper)
            ThemeListForeGroundColor = Colors.ColorFromString(Preferences.GetValue("Theme.ListForeColor").ToString.ToUpper)

            ' This branch uses the ThemeOffBackColor and ThemeOffForeColor fields rather than
            ' anything read from preferences. The colour values read just above have no effect in
            ' this case.
            If ThemeStatus = False Then
                'Grid : DateRanges
                Me.GridEX_DateRange.BackColor = ThemeOffBackColor
                ' Each grid gets both its own BackColor and its RowFormatStyle colours. Setting
                ' only one could leave the rows and the rest of the grid in different colours.
                Me.GridEX_DateRange.RowFormatStyle.BackColor = ThemeOffBackColor
                Me.GridEX_DateRange.RowFormatStyle.ForeColor = ThemeOffForeColor
                Me.GridEX_DateRange.ForeColor = ThemeOffForeColor

                'Grid : Types
                Me.GridEX_Types.BackColor = ThemeOffBackColor
                Me.GridEX_Types.RowFormatStyle.BackColor = ThemeOffBackColor
                Me.GridEX_Types.RowFormatStyle.ForeColor = ThemeOffForeColor
                Me.GridEX_Types.ForeColor = ThemeOffForeColor

                'Grid : Priorities
                Me.GridEX_Priorities.BackColor = ThemeOffBackColor
                Me.GridEX_Priorities.RowFormatStyle.BackColor = ThemeOffBackColor
                Me.GridEX_Priorities.RowFormatStyle.ForeColor = ThemeOffForeColor
                Me.GridEX_Priorities.ForeColor = ThemeOffForeColor

                'Grid : Users
                Me.GridEx_Users.BackColor = ThemeOffBackColor
                Me.GridEx_Users.RowFormatStyle.BackColor = ThemeOffBackColor
                Me.GridEx_Users.RowFormatStyle.ForeColor = ThemeOffForeColor
                Me.GridEx_Users.ForeColor = ThemeOffForeColor

                'Grid : Resources
                Me.GridEX_Resources.BackColor = ThemeOffBackColor
                Me.GridEX_Resources.RowFormatStyle.BackColor = ThemeOffBackColor
                Me.GridEX_Resources.RowFormatStyle.ForeColor = ThemeOffForeColor
                Me.GridEX_Resources.ForeColor = ThemeOffForeColor

                'Grid : Color Rules
                Me.GridEXColorRules.BackColor = ThemeOffBackColor
                Me.GridEXColorRules.RowFormatStyle.BackColor = ThemeOffBackColor
                Me.GridEXColorRules.RowFormatStyle.ForeColor = ThemeOffForeColor
                Me.GridEXColorRules.ForeColor = ThemeOffForeColor

                'Panel
                Me.pnlCalendarHeader.BackColor = ThemeOffBackColor
                ' Every button gets a plain BackColor and, below, an Appearance.BackColor with the
                ' same value. Together they keep the button colour consistent whichever property
                ' the button paints with.
                Me.bntPrevious.BackColor = ThemeOffBackColor
                Me.btnNext.BackColor = ThemeOffBackColor
                Me.btnToday.BackColor = ThemeOffBackColor
                Me.btnViewDay.BackColor = ThemeOffBackColor
                Me.btnViewWork.BackColor = ThemeOffBackColor
                Me.btnViewWeek.BackColor = ThemeOffBackColor
                Me.btnViewMonth.BackColor = ThemeOffBackColor
                Me.btnToggleTimeline.BackColor = ThemeOffBackColor
                Me.btnDireactions.BackColor = ThemeOffBackColor
                Me.btnCreateLookup.BackColor = ThemeOffBackColor
                Me.btnPrint.BackColor = ThemeOffBackColor
                Me.btnDocument.BackColor = ThemeOffBackColor
                Me.btnExcel.BackColor = ThemeOffBackColor
                Me.btnFields.BackColor = ThemeOffBackColor
                Me.btnColor.BackColor = ThemeOffBackColor
                Me.btnOptions.BackColor = ThemeOffBackColor
                Me.btnPanelFilters.BackColor = ThemeOffBackColor
                Me.btnPanel.BackColor = ThemeOffBackColor

                Me.bntPrevious.Appearance.BackColor = ThemeOffBackColor
                Me.btnNext.Appearance.BackColor = ThemeOffBackColor
                Me.btnToday.Appearance.BackColor = ThemeOffBackColor
                Me.btnViewDay.Appearance.BackColor = ThemeOffBackColor
                Me.btnViewWork.Appearance.BackColor = ThemeOffBackColor
                Me.btnViewWeek.Appearance.BackColor = ThemeOffBackColor
                Me.btnViewMonth.Appearance.BackColor = ThemeOffBackColor
                Me.btnToggleTimeline.Appearance.BackColor = ThemeOffBackColor
                Me.btnDireactions.Appearance.BackColor = ThemeOffBackColor
                Me.btnCreateLookup.Appearance.BackColor = ThemeOffBackColor
                Me.btnPrint.Appearance.BackColor = ThemeOffBackColor
                Me.btnDocument.Appearance.BackColor = ThemeOffBackColor
                Me.btnExcel.Appearance.BackColor = ThemeOffBackColor
                Me.btnFields.Appearance.BackColor = ThemeOffBackColor
                Me.btnColor.Appearance.BackColor = ThemeOffBackColor
                Me.btnOptions.Appearance.BackColor = ThemeOffBackColor
                Me.btnPanelFilters.Appearance.BackColor = ThemeOffBackColor
                Me.btnPanel.Appearance.BackColor = ThemeOffBackColor

                ' Button text colour is set only through Appearance.ForeColor; the buttons' plain
                ' ForeColor is never assigned.
                Me.bntPrevious.Appearance.ForeColor = ThemeOffForeColor
                Me.btnNext.Appearance.ForeColor = ThemeOffForeColor
                Me.btnToday.Appearance.ForeColor = ThemeOffForeColor
                Me.btnViewDay.Appearance.ForeColor = ThemeOffForeColor
                Me.btnViewWork.Appearance.ForeColor = ThemeOffForeColor
                Me.btnViewWeek.Appearance.ForeColor = ThemeOffForeColor
                Me.btnViewMonth.Appearance.ForeColor = ThemeOffForeColor
                Me.btnToggleTimeline.Appearance.ForeColor = ThemeOffForeColor
                Me.btnDireactions.Appearance.ForeColor = ThemeOffForeColor
                Me.btnCreateLookup.Appearance.ForeColor = ThemeOffForeColor
                Me.btnPrint.Appearance.ForeColor = ThemeOffForeColor
                Me.btnDocument.Appearance.ForeColor = ThemeOffForeColor
                Me.btnExcel.Appearance.ForeColor = ThemeOffForeColor
                Me.btnFields.Appearance.ForeColor = ThemeOffForeColor
                Me.btnColor.Appearance.ForeColor = ThemeOffForeColor
                Me.btnOptions.Appearance.ForeColor = ThemeOffForeColor
                Me.btnPanelFilters.Appearance.ForeColor = ThemeOffForeColor
                Me.btnPanel.Appearance.ForeColor = ThemeOffForeColor

            Else
                ' The first three branches all pick White, so the result is White whenever
                ' brightness is below 0.75 and Black otherwise. GetBrightness returns (max+min)/2
                ' of the RGB channels scaled to 0–1. For example, navy (0,0,128) gives about 0.25
                ' and so White, while light grey (204,204,204) gives 0.8 and so Black.
                Dim TextColor As Color = Color.White

                If ThemeBackgroundColor.GetBrightness < 0.25 Then
                    TextColor = Color.White
                ElseIf ThemeBackgroundColor.GetBrightness < 0.5 Then
                    TextColor = Color.White
                ElseIf ThemeBackgroundColor.GetBrightness < 0.75 Then
                    TextColor = Color.White
                Else
                    TextColor = Color.Black
                End If

                'Grid : DateRanges
                Me.GridEX_DateRange.BackColor = ThemeBackgroundColor
                Me.GridEX_DateRange.RowFormatStyle.BackColor = ThemeBackgroundColor
                ' Grid text uses the brightness-derived TextColor. The buttons below use the
                ' stored ThemeForeGroundColor instead, so grid text and button text can differ in
                ' colour.
                Me.GridEX_DateRange.RowFormatStyle.ForeColor = TextColor
                Me.GridEX_DateRange.ForeColor = TextColor

                'Grid : Types
                Me.GridEX_Types.BackColor = ThemeBackgroundColor
                Me.GridEX_Types.RowFormatStyle.BackColor = ThemeBackgroundColor
                Me.GridEX_Types.RowFormatStyle.ForeColor = TextColor
                Me.GridEX_Types.ForeColor = TextColor

                'Grid : Priorities
                Me.GridEX_Priorities.BackColor = ThemeBackgroundColor
                Me.GridEX_Priorities.RowFormatStyle.BackColor = ThemeBackgroundColor
                Me.GridEX_Priorities.RowFormatStyle.ForeColor = TextColor
                Me.GridEX_Priorities.ForeColor = TextColor

                'Grid : Users
                Me.GridEx_Users.BackColor = ThemeBackgroundColor
                Me.GridEx_Users.RowFormatStyle.BackColor = ThemeBackgroundColor
                Me.GridEx_Users.RowFormatStyle.ForeColor = TextColor
                Me.GridEx_Users.ForeColor = TextColor

                'Grid : Resources
                Me.GridEX_Resources.BackColor = ThemeBackgroundColor
                Me.GridEX_Resources.RowFormatStyle.BackColor = ThemeBackgroundColor
                Me.GridEX_Resources.RowFormatStyle.ForeColor = TextColor
                Me.GridEX_Resources.ForeColor = TextColor

                'Grid : Color Rules
                Me.GridEXColorRules.BackColor = ThemeBackgroundColor
                Me.GridEXColorRules.RowFormatStyle.BackColor = ThemeBackgroundColor
                Me.GridEXColorRules.RowFormatStyle.ForeColor = TextColor
                Me.GridEXColorRules.ForeColor = TextColor

                'Panel
                Me.pnlCalendarHeader.BackColor = ThemeBackgroundColor
                Me.bntPrevious.BackColor = ThemeBackgroundColor
                Me.btnNext.BackColor = ThemeBackgroundColor
                Me.btnToday.BackColor = ThemeBackgroundColor
                Me.btnViewDay.BackColor = ThemeBackgroundColor
                Me.btnViewWork.BackColor = ThemeBackgroundColor
                Me.btnViewWeek.BackColor = ThemeBackgroundColor
                Me.btnViewMonth.BackColor = ThemeBackgroundColor
                Me.btnToggleTimeline.BackColor = ThemeBackgroundColor
                Me.btnDireactions.BackColor = ThemeBackgroundColor
                Me.btnCreateLookup.BackColor = ThemeBackgroundColor
                Me.btnPrint.BackColor = ThemeBackgroundColor
                Me.btnDocument.BackColor = ThemeBackgroundColor
                Me.btnExcel.BackColor = ThemeBackgroundColor
                Me.btnFields.BackColor = ThemeBackgroundColor
                Me.btnColor.BackColor = ThemeBackgroundColor
                Me.btnOptions.BackColor = ThemeBackgroundColor
                Me.btnPanelFilters.BackColor = ThemeBackgroundColor
                Me.btnPanel.BackColor = ThemeBackgroundColor

                Me.bntPrevious.Appearance.BackColor = ThemeBackgroundColor
                Me.btnNext.Appearance.BackColor = ThemeBackgroundColor
                Me.btnToday.Appearance.BackColor = ThemeBackgroundColor
                Me.btnViewDay.Appearance.BackColor = ThemeBackgroundColor
                Me.btnViewWork.Appearance.BackColor = ThemeBackgroundColor
                Me.btnViewWeek.Appearance.BackColor = ThemeBackgroundColor
                Me.btnViewMonth.Appearance.BackColor = ThemeBackgroundColor
                Me.btnToggleTimeline.Appearance.BackColor = ThemeBackgroundColor
                Me.btnDireactions.Appearance.BackColor = ThemeBackgroundColor
                Me.btnCreateLookup.Appearance.BackColor = ThemeBackgroundColor
                Me.btnPrint.Appearance.BackColor = ThemeBackgroundColor
                Me.btnDocument.Appearance.BackColor = ThemeBackgroundColor
                Me.btnExcel.Appearance.BackColor = ThemeBackgroundColor
                Me.btnFields.Appearance.BackColor = ThemeBackgroundColor
                Me.btnColor.Appearance.BackColor = ThemeBackgroundColor
                Me.btnOptions.Appearance.BackColor = ThemeBackgroundColor
                Me.btnPanelFilters.Appearance.BackColor = ThemeBackgroundColor
                Me.btnPanel.Appearance.BackColor = ThemeBackgroundColor

                ' These button text colours come straight from the Theme.ForeColor preference,
                ' with no brightness check. A theme whose fore and back colours are close will
                ' make the buttons hard to read.
                Me.bntPrevious.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnNext.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnToday.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnViewDay.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnViewWork.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnViewWeek.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnViewMonth.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnToggleTimeline.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnDireactions.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnCreateLookup.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnPrint.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnDocument.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnExcel.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnFields.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnColor.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnOptions.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnPanelFilters.Appearance.ForeColor = ThemeForeGroundColor
                Me.btnPanel.Appearance.ForeColor = ThemeForeGroundColor

            End If

            'Load Preferences
            usrViewTaskList.LoadPreferencesNetwork(Preferences)
            usrViewTaskList.LoadPreferences()
            Me.RefreshCalendar()

        Catch ex As Exception
            ' The tag names the control and method in the log. Because the exception is not
            ' rethrown, the caller cannot tell that theming failed.
            LogError.Write(ex, "usrViewCalendar:SetTheme")
        End Try
    End Sub

    ''' <summary>
    ''' Each key is seeded only when its current value compares equal to String.Empty. In VB a
    ''' Nothing string also compares equal to String.Empty, so missing keys are treated the same as
    ''' blank ones. Keys that already hold a value are left unchanged, so calling this method again
    ''' has no further effect.
    ''' </summary>
    Private Sub SetDefaultPreferences()
        Try
            ' A new profile starts its second view in day mode.
            If PreferencesCVP.GetValue("Calendar.SecondView.ViewMode") = String.Empty Then
                PreferencesCVP.SetValue("Calendar.SecondView.ViewMode", "DAYVIEW")
            End If

            ' Flags are stored as the upper-case text "TRUE" or "FALSE", the same form that
            ' SetTheme compares against exactly.
            If PreferencesCVP.GetValue("Calendar.Show.Cleared") = String.Empty Then
                PreferencesCVP.SetValue("Calendar.Show.Cleared", "FALSE")
            End If

            ' Private items are shown by default, whereas cleared items, listed above, are hidden
            ' by default.
            If PreferencesCVP.GetValue("Calendar.Show.Private") = String.Empty Then
                PreferencesCVP.SetValue("Calendar.Show.Private", "TRUE")
            End If

            If PreferencesCVP.GetValue("Calendar.Hide.Timeless") = String.Empty Then
                PreferencesCVP.SetValue("Calendar.Hide.Timeless", "FALSE")
            End If

            If PreferencesCVP.GetValue("Calendar.Show.OutlookTasks") = String.Empty Then
                PreferencesCVP.SetValue("Calendar.Show.OutlookTasks", "FALSE")
            End If

            ' The filter panel starts locked.
            If PreferencesCVP.GetValue("Calendar.Panels.Filter.Locked") = String.Empty Then
                PreferencesCVP.SetValue("Calendar.Panels.Filter.Locked", "TRUE")
            End If

            ' The UseACTColors switch starts off. It is the last key seeded, so an exception on
            ' any earlier key also leaves this one unset.
            If PreferencesCVP.GetValue("Calendar.Color.UseACTColors") = String.Empty Then
                PreferencesCVP.SetValue("Calendar.Color.UseACTColors", "FALSE")
            End If
        Catch ex As Exception
            ' A failure on one key stops the remaining defaults from being set. As in
            ' SetTheme, the error is logged here rather than discarded.
            LogError.Write(ex, "usrViewCalendar:SetDefaultPreferences")
        End Try
    End Sub

End Class
