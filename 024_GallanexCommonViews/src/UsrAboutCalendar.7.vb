' Fills the timeline and custom-table dropdowns of the settings control and handles its other
' settings controls. Most handlers write straight to the PreferencesCVP key/value store, using
' "TRUE"/"FALSE" strings for switches and colour names for colours. The font buttons go through a
' shared font dialog and the print font properties, and their backing fields seed the dialog. The
' colour buttons keep their result in a label's BackColor. PopulateDropDownTimeLine only picks
' among entries that the three tier format combos already hold, so those combos must be filled
' before it runs. CreateHolidayColors builds the palette and restores the saved colour before it
' attaches its change handler.
Imports System.ComponentModel
Imports System.Windows.Forms

Imports Act.Framework
Imports DevComponents.DotNetBar
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX

Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

#Region "Functions"
    ''' <summary>
    ''' Rebuilds the tier-count combo and the three tier interval combos from the TimeLine enums,
    ''' then restores each selection from preferences. It matches the enum's ToString against the
    ''' stored string. For example, a stored "Two" is compared with "One" and then "Two", and Two is
    ''' selected. If a stored string matches no entry, that combo is left with no selection, because
    ''' its items were just cleared.
    ''' </summary>
    Private Sub PopulateDropDownTimeLine()
        Try
            ' Clearing first lets the method be called again without duplicating entries.
            cboTimescaleTiers.Items.Clear()
            cboTopTierInterval.Items.Clear()
            cboMiddleTierInterval.Items.Clear()
            cboBottomTierInterval.Items.Clear()

            cboTimescaleTiers.Items.Add(Janus.Windows.TimeLine.TimescaleTiers.One)
            cboTimescaleTiers.Items.Add(Janus.Windows.TimeLine.TimescaleTiers.Two)
            cboTimescaleTiers.Items.Add(Janus.Windows.TimeLine.TimescaleTiers.Three)

            ' An empty preference is treated as never saved, so the default of three tiers is
            ' used.
            If PreferencesCVP.GetValue("Timeline.TimescaleTiers") <> String.Empty Then
                For Each intvalue As Janus.Windows.TimeLine.TimescaleTiers In cboTimescaleTiers.Items
                    If intvalue.ToString = PreferencesCVP.GetValue("Timeline.TimescaleTiers") Then
                        cboTimescaleTiers.SelectedItem = intvalue
                        Exit For
                    End If
                Next
            Else
                cboTimescaleTiers.SelectedItem = Janus.Windows.TimeLine.TimescaleTiers.Three
            End If

            ' Top Tier
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Minute)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Hour)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Day)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Week)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Month)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Quarter)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Year)

            If PreferencesCVP.GetValue("Timeline.TopTier.Interval") <> String.Empty Then
                For Each intvalue As Janus.Windows.TimeLine.TimeLineInterval In cboTopTierInterval.Items
                    If intvalue.ToString = PreferencesCVP.GetValue("Timeline.TopTier.Interval") Then
                        cboTopTierInterval.SelectedItem = intvalue
                        Exit For
                    End If
                Next

                ' The format combo is never filled here. Its items must already exist and expose a
                ' late-bound value member that is compared with the stored CustomFormat string.
                ' The format and count are restored only when an interval preference exists for
                ' the tier.
                For Each objvalue In cboTopTierFormat.Items
                    If objvalue.value = PreferencesCVP.GetValue("Timeline.TopTier.CustomFormat") Then
                        cboTopTierFormat.SelectedItem = objvalue
                        Exit For
                    End If
                Next

                If PreferencesCVP.GetValue("Timeline.TopTier.Count") <> String.Empty Then
                    ' The stored count string is converted to the up-down's Decimal value. Text
                    ' that is not numeric, or a number outside the up-down's range, throws. The
                    ' Catch below then skips every later step, including the middle and bottom
                    ' tiers.
                    nudTopTierCount.Value = PreferencesCVP.GetValue("Timeline.TopTier.Count")
                End If

            Else
                ' The defaults, used when no interval was saved, are Quarter for the top tier,
                ' Month for the middle and Week for the bottom, each with format index 0 and count
                ' 1.
                cboTopTierInterval.SelectedItem = Janus.Windows.TimeLine.TimeLineInterval.Quarter
                ' Index 0 requires the format combo to hold at least one entry; on an empty combo
                ' this line throws and the rest of the method is skipped.
                cboTopTierFormat.SelectedIndex = 0
                nudTopTierCount.Value = 1
            End If

            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Minute)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Hour)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Day)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Week)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Month)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Quarter)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Year)

            ' Middle tier: the same restore rule as the top tier, reading the
            ' Timeline.MiddleTier.* keys.
            If PreferencesCVP.GetValue("Timeline.MiddleTier.Interval") <> String.Empty Then
                For Each intvalue As Janus.Windows.TimeLine.TimeLineInterval In cboMiddleTierInterval.Items
                    If intvalue.ToString = PreferencesCVP.GetValue("Timeline.MiddleTier.Interval") Then
                        cboMiddleTierInterval.SelectedItem = intvalue
                        Exit For
                    End If
                Next

                For Each objvalue In cboMiddleTierFormat.Items
                    If objvalue.value = PreferencesCVP.GetValue("Timeline.MiddleTier.CustomFormat") Then
                        cboMiddleTierFormat.SelectedItem = objvalue
                        Exit For
                    End If
                Next

                If PreferencesCVP.GetValue("Timeline.MiddleTier.Count") <> String.Empty Then
                    nudMiddleTierCount.Value = PreferencesCVP.GetValue("Timeline.MiddleTier.Count")
                End If

            Else
                cboMiddleTierInterval.SelectedItem = Janus.Windows.TimeLine.TimeLineInterval.Month
                cboMiddleTierFormat.SelectedIndex = 0
                nudMiddleTierCount.Value = 1
            End If

            'Bottom Tier
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Minute)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Hour)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Day)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Week)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Month)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Quarter)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Year)

            ' Bottom tier: the same restore rule again, reading the Timeline.BottomTier.* keys.
            If PreferencesCVP.GetValue("Timeline.BottomTier.Interval") <> String.Empty Then
                For Each intvalue As Janus.Windows.TimeLine.TimeLineInterval In cboBottomTierInterval.Items
                    If intvalue.ToString = PreferencesCVP.GetValue("Timeline.BottomTier.Interval") Then
                        cboBottomTierInterval.SelectedItem = intvalue
                        Exit For
                    End If
                Next

                For Each objvalue In cboBottomTierFormat.Items
                    If objvalue.value = PreferencesCVP.GetValue("Timeline.BottomTier.CustomFormat") Then
                        cboBottomTierFormat.SelectedItem = objvalue
                        Exit For
                    End If
                Next

                If PreferencesCVP.GetValue("Timeline.BottomTier.Count") <> String.Empty Then
                    nudBottomTierCount.Value = PreferencesCVP.GetValue("Timeline.BottomTier.Count")
                End If

            Else
                cboBottomTierInterval.SelectedItem = Janus.Windows.TimeLine.TimeLineInterval.Week
                cboBottomTierFormat.SelectedIndex = 0
                nudBottomTierCount.Value = 1
            End If


        Catch ex As Exception
            ' Any failure stops population at the step where it happened, so controls after that
            ' point keep whatever state they had.
            LogError.Write(ex, "PopulateDropDownTimeLine ")
        End Try

    End Sub


    ''' <summary>
    ''' Lists the custom sub-entities from HostFramework in the project table combo.
    ''' cboProjectCustomTable_SelectedIndexChanged casts the selected item to
    ''' CustomEntityDescriptor, so the items added here must be of that type.
    ''' </summary>
    Private Sub PopulateDropDownCustomTable()
        Try
            cboProjectCustomTable.Items.Clear()
            For Each objColumnName As Object In Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntities(HostFramework, False, False)
                cboProjectCustomTable.Items.Add(objColumnName)
            Next
            ' Each entry is shown by its DisplayName property, and Sorted orders the list by that
            ' displayed text.
            cboProjectCustomTable.DisplayMember = "DisplayName"
            cboProjectCustomTable.Sorted = True

        Catch objException As Exception
            LogError.Write(objException, "frmAboutBox:PopulateDropDownCustomTable")
        End Try
    End Sub

#End Region

#Region "Branding"
#Region "---Calendar---"
    ''' <summary>
    ''' The stored value is the inverse of the check box: checked writes "FALSE" to the warning key,
    ''' and unchecked writes "TRUE". The sender is read late-bound.
    ''' </summary>
    Private Sub UiChkDisplayWarning_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiChkDisplayWarning.CheckedChanged
        If sender.checked Then
            PreferencesCVP.SetValue("Calendar.ColumnGroupingFieldWarning", "FALSE")
        Else
            PreferencesCVP.SetValue("Calendar.ColumnGroupingFieldWarning", "TRUE")
        End If
    End Sub

#End Region

#Region "Printing"
    ''' <summary>
    ''' The font handlers share one dialog, so each seeds it from its own backing field, which stops
    ''' the last font chosen carrying over. On OK the font is assigned through the property rather
    ''' than the field. Cancel changes nothing.
    ''' </summary>
    Private Sub btnPrintDayFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintDayFont.Click
        Try
            fontDialog1.Font = _PrintDayFont
            If fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintDayFont = fontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnPrintDayFont_Click")
        End Try
    End Sub
    Private Sub btnPrintWeekFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintWeekFont.Click
        Try
            fontDialog1.Font = _PrintWeekFont
            If fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintWeekFont = fontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnPrintWeekFont_Click")
        End Try
    End Sub

    Private Sub btnPrintMonthFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintMonthFont.Click
        Try
            fontDialog1.Font = _PrintMonthFont
            If fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintMonthFont = fontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnPrintMonthFont_Click")
        End Try
    End Sub

    Private Sub btnHeading_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHeading.Click
        Try
            fontDialog1.Font = _PrintDateHeadingFont
            If fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintDateHeadingFont = fontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnHeading_Click")
        End Try
    End Sub

    ''' <summary>
    ''' There is no Handles clause here, so this runs only if it is attached elsewhere with
    ''' AddHandler; the same holds for the footer handler below.
    ''' </summary>
    Private Sub btnHeaderFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            fontDialog1.Font = _PrintHeaderFont
            If fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintHeaderFont = fontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnHeaderFont_Click")
        End Try
    End Sub


    Private Sub btnFooterFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            fontDialog1.Font = _PrintFooterFont
            If fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintFooterFont = fontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFooterFont_Click")
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Handles clicks on both the swatch label and the button. The chosen colour is kept only in
    ''' the label's BackColor, which also seeds the dialog the next time it opens.
    ''' </summary>
    Private Sub btnAcceptedColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblBkgAcceptedColor.Click, btnAcceptedColor.Click
        cldStyle.Color = lblBkgAcceptedColor.BackColor
        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            lblBkgAcceptedColor.BackColor = cldStyle.Color
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the accepted colour, using the tentative swatch label as both the seed and
    ''' the store.
    ''' </summary>
    Private Sub btnTentativeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBkgTentativeColor.Click, btnTentativeColor.Click
        cldStyle.Color = lblBkgTentativeColor.BackColor
        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            lblBkgTentativeColor.BackColor = cldStyle.Color
        End If
    End Sub
#End Region

#Region "---Custom Tables---"
    ''' <summary>
    ''' Calls the following functions when a project changes:
    '''  - Populate CustomFields
    ''' </summary>
    Private Sub cboProjectCustomTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' With no table selected the entity name becomes empty. The custom fields list is still
        ' repopulated, so it follows the cleared selection.
        If cboProjectCustomTable.SelectedItem Is Nothing Then
            EntityNameProject = ""
        Else
            EntityNameProject = CType(cboProjectCustomTable.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor).Name
        End If
        PopulateDropDownCustomFields()
    End Sub

    ''' <summary>
    ''' Stores the deduct switch as "TRUE" only when the state is Checked; Unchecked and
    ''' Indeterminate both store "FALSE".
    ''' </summary>
    Private Sub chkDeductMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkDeductMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesCVP.SetValue("Project.Deduct.Switch", "TRUE")
        Else
            PreferencesCVP.SetValue("Project.Deduct.Switch", "FALSE")
        End If
    End Sub

    ''' <summary>
    ''' Saves the project switch and enables or disables every project-related control together.
    ''' Column 1 of the grid is turned gray or black to match the enabled state, which requires the
    ''' grid's root table to have at least two columns.
    ''' </summary>
    Private Sub chkProjectMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkProjectMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesCVP.SetValue("Project.Switch", "TRUE")
            cboProjectCustomTable.Enabled = True
            GridEXActivityTypesProjects.Enabled = True
            GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Black
            label1.Enabled = True
            Label55.Enabled = True
            uiBtnTableStructure.Enabled = True
            uiBtnDataEntry.Enabled = True
        Else
            PreferencesCVP.SetValue("Project.Switch", "FALSE")
            cboProjectCustomTable.Enabled = False
            GridEXActivityTypesProjects.Enabled = False
            GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Gray
            label1.Enabled = False
            Label55.Enabled = False
            uiBtnTableStructure.Enabled = False
            uiBtnDataEntry.Enabled = False
        End If
    End Sub

    Private Sub UiChkSharedPreferences_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiChkSharedPreferences.CheckedChanged
        Try
            ' The mode is changed on the preferences object before it is read back, so the text
            ' box shows the folder for the mode just chosen.
            PreferencesCVP.SharedPreferences = UiChkSharedPreferences.Checked
            If PreferencesCVP.SharedPreferences Then
                txtPreferenceFolderPaths.Text = PreferencesCVP.PreferenceFolderShared
            Else
                txtPreferenceFolderPaths.Text = PreferencesCVP.PreferenceFolder
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        End Try
    End Sub

#End Region

#Region "Appointments"
    Private Sub uitbarAppointmentHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarAppointmentHeight.ValueChanged
        ' Value 40, for example, is shown as "40 Pixels".
        lblAppointmentHeight.Text = uitbarAppointmentHeight.Value.ToString & " Pixels"
    End Sub
    Private Sub uitbarNumberOfWeeks_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarNumberOfWeeks.ValueChanged
        lblNumberOfWeeks.Text = uitbarNumberOfWeeks.Value.ToString & " weeks"
    End Sub
#End Region

#Region "Resource Management"

    Private Sub uiBtnACTResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnACTResources.Click
        ' Opens the host's resource manager, passing an empty string.
        HostApplication.UIActivityManager.ManageResources("")
    End Sub

    Private Sub uibtnManagerResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnManagerResources.Click
        Try
            ' The dialog may save changes, so once it closes the resource data is reloaded. When
            ' ResourceSet.Switch is "TRUE", the resource sets are read from the shared preference
            ' folder. Otherwise the plain resource file is read through HostFramework.
            Dim frmResourceSets As New Gallanex.Common.Views.frmResourceSets(HostApplication, HostFramework, PreferencesCVP)
            frmResourceSets.ShowDialog()
            ' there is a chance that we could have saved , so lets check the switch and based on this , reload the odsResouces and set our display accordings.
            If PreferencesCVP.GetValue("ResourceSet.Switch") = "TRUE" Then
                Me.odsResouces = Gallanex.Common.Classes.Activities.LoadCalendarResourcesSetsFromXML(PreferencesCVP.xmlFileNameCalendarResourcesSets, PreferencesCVP.PreferenceFolderShared)
            Else
                Me.odsResouces = Gallanex.Common.Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarResources)
            End If
            ' Runs after odsResouces is replaced, so the list box order is rebuilt from the newly
            ' loaded data.
            LoadListBoxOrder()
        Catch ex As Exception
            LogError.Write(ex, "uibtnManagerResources_Click")
        End Try
    End Sub

    Private Sub uiChkOnlyActiveUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkOnlyActiveUsers.CheckedChanged
        ' Rebuilds the list so the active-users filter takes effect straight away.
        LoadListBoxOrder()
    End Sub

#End Region


#Region "Colors"

    ''' <summary>
    ''' Limits the holiday picker to a fixed palette of 15 colours, shown in 3 columns and therefore
    ''' 5 rows. The more-colours button is hidden, so only these colours can be chosen.
    ''' </summary>
    Private Sub CreateHolidayColors()
        With UiColorButtonHoliday.ColorPicker
            .ShowMoreColorsButton = False
            .AutomaticColor = Color.Empty

            .Columns = 3
            .ColorItemSize = New Size(16, 16)

            .AutomaticColor = Color.Empty

            .ColorEntries.Clear()

            .ColorEntries.Add(New UIColorEntry(Color.LightPink))
            .ColorEntries.Add(New UIColorEntry(Color.LightCoral))
            .ColorEntries.Add(New UIColorEntry(Color.IndianRed))
            .ColorEntries.Add(New UIColorEntry(Color.Khaki))
            .ColorEntries.Add(New UIColorEntry(Color.LightGreen))
            .ColorEntries.Add(New UIColorEntry(Color.SeaGreen))
            .ColorEntries.Add(New UIColorEntry(Color.Lavender))
            .ColorEntries.Add(New UIColorEntry(Color.LightBlue))
            .ColorEntries.Add(New UIColorEntry(Color.SteelBlue))
            .ColorEntries.Add(New UIColorEntry(Color.White))
            .ColorEntries.Add(New UIColorEntry(Color.LightGray))
            .ColorEntries.Add(New UIColorEntry(Color.DarkGray))
            .ColorEntries.Add(New UIColorEntry(Color.Blue))
            .ColorEntries.Add(New UIColorEntry(Color.Silver))
            .ColorEntries.Add(New UIColorEntry(Color.Black))

            ' The saved colour is restored before the handler below is attached, so restoring it
            ' does not fire that handler. Each call to this method attaches one more handler, so
            ' calling it twice would save every change twice.
            SetColorButtonHolidaytext()
            AddHandler .SelectedColorChanged, AddressOf UiColorButtonHoliday_SelectedColorChanged
        End With
    End Sub

    Private Sub UiColorButtonHoliday_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The colour's Name is stored, for example "LightPink", and SetColorButtonHolidaytext
            ' reads it back with Color.FromName. The sender must be a UIColorPicker or the cast
            ' throws, and that failure is logged.
            PreferencesCVP.SetValue("Schedule.HolidayColor", CType(sender, Janus.Windows.EditControls.UIColorPicker).SelectedColor.Name)
            SetColorButtonHolidaytext()
        Catch ex As Exception
            LogError.Write(ex, "UiColorButtonHoliday_SelectedColorChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this swallows any exception without logging, so a failed restore
    ''' leaves the button's colour unchanged.
    ''' </summary>
    Private Sub SetColorButtonHolidaytext()
        Try
            Dim color As String
            color = PreferencesCVP.GetValue("Schedule.HolidayColor")
            UiColorButtonHoliday.SelectedColor = System.Drawing.Color.FromName(color)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "UiTrackbar Processing"

    ''' <summary>
    ''' Scroll and ValueChanged both refresh the banner label, so it updates whether the value comes
    ''' from dragging or from code.
    ''' </summary>
    Private Sub uitbarBannerHeight_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uitbarBannerHeight.Scroll
        Try
            SetLabelBannerHeight()
        Catch ex As Exception
            LogError.Write(ex, "uitbarBannerHeight_Scroll")
        End Try
    End Sub

    ''' <summary>
    ''' Only Scroll updates the time increments label; a value set in code does not refresh it.
    ''' </summary>
    Private Sub uitbarTimeIncrements_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uitbarTimeIncrements.Scroll
        Try
            SetLabelTimeIncrements()
        Catch ex As Exception
            LogError.Write(ex, "uitbarTimeIncrements_Scroll")
        End Try
    End Sub


    Private Sub SetLabelBannerHeight()
        Try
            ' Value 3, for example, shows "3  timeless activities".
            lblBannerHeight.Text = uitbarBannerHeight.Value.ToString & "  timeless activities"
        Catch ex As Exception ' throws error when footer control is too small
        End Try
    End Sub

    Private Sub SetLabelTimerInterval()
        Try
            ' Position 0 is shown as 30 seconds; every other position is that many minutes, so 5
            ' shows "5 minutes.".
            If uitbarTimerInterval.Value = 0 Then
                lblTimerInterval.Text = "30 seconds."
            Else
                lblTimerInterval.Text = uitbarTimerInterval.Value.ToString & " minutes."
            End If

        Catch ex As Exception ' throws error when footer control is too small
        End Try
    End Sub


    ''' <summary>
    ''' Maps the trackbar position to its label. For example, position 2 shows "15 Minutes".
    ''' Positions 6 to 8, and any value not listed, keep the starting text "Time Increments".
    ''' </summary>
    Private Sub SetLabelTimeIncrements()
        Dim strLabelValue As String
        Try
            strLabelValue = "Time Increments"
            Select Case uitbarTimeIncrements.Value
                Case 0 : strLabelValue = "5 Minutes "
                Case 1 : strLabelValue = "10 Minutes"
                Case 2 : strLabelValue = "15 Minutes"
                Case 3 : strLabelValue = "20 Minutes"
                Case 4 : strLabelValue = "30 Minutes"
                Case 5 : strLabelValue = "60 Minutes" 'not used in the calendar but could be used in future
                Case 6
                Case 7
                Case 8
            End Select

            lblTimeIncrements.Text = strLabelValue
        Catch ex As Exception ' throws error when footer control is too small
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the banner label in step when the value changes without a scroll, such as when it is
    ''' set from code.
    ''' </summary>
    Private Sub uitbarBannerHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarBannerHeight.ValueChanged
        Try
            SetLabelBannerHeight()
        Catch ex As Exception
            LogError.Write(ex, "uitbarBannerHeight_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Decrements the timer trackbar only while it is above Minimum, so clicking at the lower end
    ''' does nothing. There is no Handles clause here, so it runs only if attached elsewhere.
    ''' </summary>
    Private Sub uiBtnAutoTimerMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If uitbarTimerInterval.Value > uitbarTimerInterval.Minimum Then
            uitbarTimerInterval.Value -= 1
        End If
    End Sub
    ''' <summary>
    ''' Increments only while below Maximum, the mirror of the minus button, and it likewise has no
    ''' Handles clause.
    ''' </summary>
    Private Sub uiBtnAutoTimerPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If uitbarTimerInterval.Value < uitbarTimerInterval.Maximum Then
            uitbarTimerInterval.Value += 1
        End If
    End Sub

    ''' <summary>
    ''' Fires for changes made by the plus and minus buttons as well as by dragging, so the label
    ''' always shows the current interval.
    ''' </summary>
    Private Sub uitbarTimerInterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarTimerInterval.ValueChanged
        Try
            SetLabelTimerInterval()
        Catch ex As Exception
            LogError.Write(ex, "uitbarTimerInterval_ValueChanged")
        End Try
    End Sub
#End Region

End Class
