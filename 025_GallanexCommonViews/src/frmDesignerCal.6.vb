' Event handlers and helpers for the calendar designer form that keep its option controls in step
' with stored preferences and with each other. The holiday color picker is filled with a fixed
' palette, shows the color stored under "Schedule.HolidayColor", and writes each new pick back to
' that preference. The lstOrder list draws each entry with a color swatch read from the "Rules"
' table in odsAvailUsers and lets the user reorder entries, recolor them, or, in resource mode,
' edit a resource set through a dialog. The timeline section rebuilds each tier's format combo
' when its interval changes, then pushes higher tiers' interval indexes upward so they never sit
' below the tier beneath. Trackbar handlers only refresh their labels.
#Region " Imports "

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Activities
Imports Janus.Data


Imports System.Data
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.ActivityResources
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.Permissions
Imports Gallanex.Common.Classes.Extensions
imports Gallanex.Common.GridEx
Imports DevExpress.XtraEditors



#End Region

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region " Globals "

#End Region

    ''' <summary>
    ''' Rebuilds the holiday palette from scratch each time it runs, so calling it twice leaves
    ''' fifteen entries, not thirty. The stored color is applied first and the change handler is
    ''' attached last, so the handler is in place only after the saved value has been shown.
    ''' </summary>
    Private Sub CreateHolidayColors()
        With Me.UiColorButtonHoliday.ColorPicker
            .ShowMoreColorsButton = False
            .AutomaticColor = System.Drawing.Color.Empty
            .Columns = 3
            .ColorItemSize = New System.Drawing.Size(16, 16)
            .AutomaticColor = System.Drawing.Color.Empty
            .ColorEntries.Clear()
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.LightPink))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.LightCoral))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.IndianRed))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.Khaki))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.LightGreen))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.SeaGreen))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.Lavender))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.LightBlue))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.SteelBlue))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.White))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.LightGray))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.DarkGray))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.Blue))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.Silver))
            .ColorEntries.Add(New Janus.Windows.EditControls.UIColorEntry(System.Drawing.Color.Black))
        End With
        SetColorButtonHolidaytext()
        AddHandler Me.UiColorButtonHoliday.ColorPicker.SelectedColorChanged, AddressOf UiColorButtonHoliday_SelectedColorChanged
    End Sub

    Private Sub UiColorButtonHoliday_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The color is stored by its Name, which only round-trips for known or named colors,
            ' because SetColorButtonHolidaytext rebuilds it with Color.FromName.
            PreferencesCVP.SetValue("Schedule.HolidayColor", CType(sender, Janus.Windows.EditControls.UIColorPicker).SelectedColor.Name)
            ' Re-reads the preference just written so the button shows exactly what was saved.
            SetColorButtonHolidaytext()
        Catch ex As Exception
            LogError.Write(ex, "UiColorButtonHoliday_SelectedColorChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Errors are swallowed without logging, so a missing or unreadable preference simply leaves
    ''' the button as it was. Color.FromName does not throw for an unrecognised name; it returns a
    ''' color that is not a known color.
    ''' </summary>
    Private Sub SetColorButtonHolidaytext()
        Try
            Dim name As String = PreferencesCVP.GetValue("Schedule.HolidayColor")
            Me.UiColorButtonHoliday.SelectedColor = System.Drawing.Color.FromName(name)
        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Scroll and ValueChanged both refresh the same label, so dragging and programmatic changes
    ''' keep it current.
    ''' </summary>
    Private Sub uitbarBannerHeight_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uitbarBannerHeight.Scroll
        Try
            SetLabelBannerHeight()
        Catch ex As Exception
            LogError.Write(ex, "uitbarBannerHeight_Scroll")
        End Try
    End Sub

    Private Sub uitbarTimeIncrements_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uitbarTimeIncrements.Scroll
        Try
            SetLabelTimeIncrements()
        Catch ex As Exception
            LogError.Write(ex, "uitbarTimeIncrements_Scroll")
        End Try
    End Sub

    Private Sub SetLabelBannerHeight()
        Try
            ' The label is the raw trackbar value followed by fixed text, for example a value of 3
            ' reads "3  timeless activities".
            Me.lblBannerHeight.Text = Me.uitbarBannerHeight.Value.ToString.ToString + "  timeless activities"

        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Maps the trackbar position to a minute label: 0 to 5 give 5, 10, 15, 20, 30 and 60 minutes,
    ''' for example position 4 gives "30 Minutes". Positions 6 to 8 and any other value keep the
    ''' default "Time Increments".
    ''' </summary>
    Private Sub SetLabelTimeIncrements()
        Try
            Dim text As String = "Time Increments"
            Select Case Me.uitbarTimeIncrements.Value
                Case 0 : text = "5 Minutes "
                Case 1 : text = "10 Minutes"
                Case 2 : text = "15 Minutes"
                Case 3 : text = "20 Minutes"
                Case 4 : text = "30 Minutes"
                Case 5 : text = "60 Minutes"
                Case 6
                Case 7
                Case 8
            End Select
            Me.lblTimeIncrements.Text = text
        Catch ex As Exception


        End Try
    End Sub

    Private Sub uitbarBannerHeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uitbarBannerHeight.ValueChanged
        Try
            SetLabelBannerHeight()
        Catch ex As Exception
            LogError.Write(ex, "uitbarBannerHeight_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Checking auto adjust disables the middle and top tier groups.
    ''' cboTimescaleTiers_SelectedIndexChanged also sets these groups, so whichever handler runs
    ''' last decides their state.
    ''' </summary>
    Private Sub chkAutoAdjustTimeline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoAdjustTimeline.CheckedChanged
        Me.grbMiddleTier.Enabled = Not Me.chkAutoAdjustTimeline.Checked
        Me.grbTopTier.Enabled = Not Me.chkAutoAdjustTimeline.Checked

    End Sub

    ''' <summary>
    ''' Any change of radio mode reloads lstOrder, so the list always matches the selected mode.
    ''' </summary>
    Private Sub UiRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadListBoxOrder()
    End Sub

    ''' <summary>
    ''' Seeds the standard color dialog with the current color and applies the result only on OK.
    ''' Setting SelectedColor can raise SelectedColorChanged, which runs UiColorButton2_Click once
    ''' that handler has been attached in lstOrder_SelectedIndexChanged.
    ''' </summary>
    Private Sub UiColorButton2_ColorPicker_MoreColorsButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButtonUsers.MoreColorsButtonClick
        Try

            Dim dlg As New ColorDialog
            dlg.Color = Me.UiColorButtonUsers.SelectedColor
            Dim result As DialogResult = dlg.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then Me.UiColorButtonUsers.SelectedColor = dlg.Color
        Catch ex As Exception
            LogError.Write(ex, "UiColorButton2_ColorPicker_MoreColorsButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Move up is enabled unless the first entry is selected, move down unless the last is, and the
    ''' color button only while something is selected. The selected entry's color is then loaded
    ''' from the matching "Rules" row.
    ''' </summary>
    Private Sub lstOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Me.uiBtnColumnsMoveUp.Enabled = Me.lstOrder.SelectedIndex > 0
            Me.uiBtnColumnsMoveDown.Enabled = Me.lstOrder.SelectedIndex < Me.lstOrder.Items.Count - 1
            Me.UiColorButtonUsers.Enabled = Not Me.lstOrder.SelectedIndex = -1
            ' The color handler is detached while the button is loaded from the table, so showing
            ' a stored color does not run UiColorButton2_Click as if the user had picked it. It is
            ' attached again after the loop.
            RemoveHandler UiColorButtonUsers.SelectedColorChanged, AddressOf UiColorButton2_Click
            For Each dr As DataRow In odsAvailUsers.Tables("Rules").Rows
                ' Rows are matched by the entry's Name against Column2, and the first match wins.
                If CType(lstOrder.Items(Me.lstOrder.SelectedIndex), ObjectNamed).Name = dr.Item("Column2") Then
                    ' A null back color means the entry has none, so the button is set to a
                    ' default Color value instead of being converted.
                    If dr.Item("FormatStyle_BackColor") Is System.DBNull.Value Then
                        Dim emptyColor As Color
                        Me.UiColorButtonUsers.SelectedColor = emptyColor
                    Else
                        ' The stored back color is an integer ARGB value, turned back into a Color
                        ' with FromArgb.
                        Me.UiColorButtonUsers.SelectedColor = System.Drawing.Color.FromArgb(dr.Item("FormatStyle_BackColor"))
                    End If
                    Exit For
                End If
            Next
            AddHandler UiColorButtonUsers.SelectedColorChanged, AddressOf UiColorButton2_Click
        Catch ex As Exception
            LogError.Write(ex, "lstOrder_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Owner-drawn items: the background is drawn first, so a negative index, such as when the list
    ''' is empty, still repaints the area with no text.
    ''' </summary>
    Private Sub lstOrder_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstOrder.DrawItem
        e.DrawBackground()
        If e.Index < 0 Then Exit Sub
        Using foreBrush As New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(CType(lstOrder.Items(e.Index), ObjectNamed).Name, e.Font, foreBrush, e.Bounds.X, e.Bounds.Y)
        End Using

        ' The swatch uses the same Column2 name match as the selection handler, and entries with
        ' no stored back color get no swatch.
        For Each dr As DataRow In odsAvailUsers.Tables("Rules").Rows
            If CType(lstOrder.Items(e.Index), ObjectNamed).Name = dr.Item("Column2") AndAlso Not (dr.Item("FormatStyle_BackColor") Is System.DBNull.Value) Then

                Using brush As New SolidBrush(System.Drawing.Color.FromArgb(dr.Item("FormatStyle_BackColor")))
                    ' The swatch starts 130 pixels in and fills to the right edge. For example,
                    ' with a 250-pixel-wide item it is 120 pixels wide, leaving the name in the
                    ' first 130 pixels.
                    e.Graphics.FillRectangle(brush, New RectangleF(e.Bounds.X + 130, e.Bounds.Y, e.Bounds.Width - 130, e.Bounds.Height))
                End Using
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Acts only in resources mode. The selected entry's value is the set's file name without the
    ''' ".res" extension, which is added back to build the path in the shared preference folder.
    ''' </summary>
    Private Sub lbOrder_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.UiRadioResources.Checked Then
            Dim resourceSetBuilder As New frmResourceSetBuilder(HostApplication, HostFramework, Me.PreferencesCVP.PreferenceFolderShared, False)
            resourceSetBuilder.txtSetName.Text = Me.lstOrder.SelectedItem.value.ToString.Replace(".res", "")
            Dim temporaryrules As New Rules()
            temporaryrules = LoadCalendarResourcesFromXML(HostFramework, Me.PreferencesCVP.PreferenceFolderShared + Me.lstOrder.SelectedItem.value + ".res")
            Dim dv As New DataView()
            ' Every framework resource that has no enabled rule with a key equal to its name goes
            ' to the available list. Disabled rules therefore count as not selected.
            For Each resource As ActivityResource In HostFramework.ActivityResources.GetResources()
                Dim blnSelected As Boolean = False
                dv.Table = temporaryrules.Tables("Rules")
                dv.Sort = "SortID"
                For Each drv As DataRowView In dv
                    If drv.Row("isEnabled") = True And drv.Row("key") = resource.Name Then
                        blnSelected = True
                        Exit For
                    End If
                Next
                If blnSelected = False Then resourceSetBuilder.lbAvail.Items.Add(New ObjectNamed(resource, resource.Name))
            Next
            ' The selected list follows the rules in SortID order, so the set's stored order is
            ' kept. An enabled key that matches no current resource name is skipped.
            dv.Table = temporaryrules.Tables("Rules")
            dv.Sort = "SortID"
            For Each drv As DataRowView In dv
                If drv.Row("isEnabled") = True Then
                    For Each resource As ActivityResource In HostFramework.ActivityResources.GetResources()

                        If drv.Row("key") = resource.Name Then
                            resourceSetBuilder.lbSelected.Items.Add(New ObjectNamed(resource, resource.Name))
                            Exit For
                        End If
                    Next
                End If
            Next


            resourceSetBuilder.lbAvail.DisplayMember = "DisplayName"
            resourceSetBuilder.lbAvail.ValueMember = "Value"
            resourceSetBuilder.lbSelected.DisplayMember = "DisplayName"
            resourceSetBuilder.lbSelected.ValueMember = "Value"

            ' The dialog is modal, so the resource sets are reloaded and lstOrder rebuilt only
            ' after it closes, picking up any saved changes.
            resourceSetBuilder.ShowDialog()
            resourceSetBuilder.Dispose()
            Me.odsResouces = LoadCalendarResourcesSetsFromXML(PreferencesCVP.xmlFileNameCalendarResourcesSets, PreferencesCVP.PreferenceFolderShared)
            LoadListBoxOrder()
        End If

    End Sub
    ''' <summary>
    ''' Moves the selection one place up by removing it and inserting it one index earlier, then
    ''' reselects it so the buttons can be re-evaluated. For example, index 2 of 5 becomes index 1.
    ''' </summary>
    Private Sub uiBtnColumnsMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnColumnsMoveUp.Click
        Try
            Dim Current As ObjectNamed = Me.lstOrder.SelectedItem
            Dim curIndex As Integer = Me.lstOrder.SelectedIndex
            If curIndex > 0 AndAlso curIndex <= Me.lstOrder.Items.Count - 1 Then
                Me.lstOrder.Items.Remove(Current)
                Me.lstOrder.Items.Insert(curIndex - 1, Current)
                Me.lstOrder.SelectedIndex = curIndex - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnColumnsMoveUp_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of move up: index 2 of 5 becomes index 3. The guard stops the last entry from moving,
    ''' and a missing selection is rejected because its index is -1.
    ''' </summary>
    Private Sub uiBtnColumnsMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnColumnsMoveDown.Click
        Try
            Dim Current As ObjectNamed = Me.lstOrder.SelectedItem
            Dim curIndex As Integer = Me.lstOrder.SelectedIndex
            If curIndex >= 0 AndAlso curIndex < Me.lstOrder.Items.Count - 1 Then
                Me.lstOrder.Items.Remove(Current)
                Me.lstOrder.Items.Insert(curIndex + 1, Current)
                Me.lstOrder.SelectedIndex = curIndex + 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnColumnsMoveDown_Click")
        End Try
    End Sub
#Region " Format Timline "
    ''' <summary>
    ''' Opens the timeline settings form directly on Timeline1, so any settings applied there act on
    ''' that control itself.
    ''' </summary>
    Private Sub UiBtnFormatTimeLineView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnFormatTimeLineView.Click

        Dim frm As New TimeLineSettingsForm()
        frm.ShowSettingForm(Timeline1)
    End Sub
    ''' <summary>
    ''' Three levels enable both the top and middle groups, two levels only the middle group, and
    ''' one level neither. Any other value leaves the groups unchanged.
    ''' </summary>
    Private Sub cboTimescaleTiers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTimescaleTiers.SelectedIndexChanged
        Select Case Me.cboTimescaleTiers.SelectedItem
            Case Janus.Windows.TimeLine.TimescaleTiers.ThreeLevels
                Me.grbTopTier.Enabled = True
                Me.grbMiddleTier.Enabled = True

            Case Janus.Windows.TimeLine.TimescaleTiers.OneLevel
                Me.grbTopTier.Enabled = False
                Me.grbMiddleTier.Enabled = False
            Case Janus.Windows.TimeLine.TimescaleTiers.TwoLevels
                Me.grbTopTier.Enabled = False
                Me.grbMiddleTier.Enabled = True
        End Select
    End Sub


    ''' <summary>
    ''' Rebuilds the format combo for one tier. The first entry, "Default", carries an empty value
    ''' meaning no custom format, and the rest pair a sample caption with a .NET date and time
    ''' format string for that interval, for example "ddd" shows Sunday as "Sun". Index 0 is
    ''' selected at the end, so a fresh fill always starts on Default.
    ''' </summary>
    Private Sub FillCustomFormatCombo(ByVal combo As ComboBox, ByVal interval As Janus.Windows.TimeLine.TimeLineInterval)
        combo.Items.Clear()
        combo.DisplayMember = "Text"
        combo.ValueMember = "Value"
        combo.Items.Add(New TimeLineComboItem("Default", String.Empty))
        Select Case interval
            Case Janus.Windows.TimeLine.TimeLineInterval.Day
                combo.Items.Add(New TimeLineComboItem("S, M...", "W"))
                combo.Items.Add(New TimeLineComboItem("S 18, M 19...", "W dd"))
                combo.Items.Add(New TimeLineComboItem("18, 19...", "dd"))
                combo.Items.Add(New TimeLineComboItem("Sun, Mon...", "ddd"))
                combo.Items.Add(New TimeLineComboItem("Sunday, Monday...", "dddd"))
                combo.Items.Add(New TimeLineComboItem("Jan 18, Jan 19...", "MMM dd"))
                combo.Items.Add(New TimeLineComboItem("Sunday, January 18, 2004...", "D"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Hour
                combo.Items.Add(New TimeLineComboItem("01, 02...", "HH"))
                combo.Items.Add(New TimeLineComboItem("Hour 1, Hour 2...", "'Hour' H"))
                combo.Items.Add(New TimeLineComboItem("1 AM, 2 AM...", "h tt"))
                combo.Items.Add(New TimeLineComboItem("1:00 AM, 2:00 AM...", "hh:mm tt"))
                combo.Items.Add(New TimeLineComboItem("1/18 1 AM, 1/19 2 AM", "M/dd h tt"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Minute
                combo.Items.Add(New TimeLineComboItem("01, 02...", "mm"))
                combo.Items.Add(New TimeLineComboItem("Minute 01, Minute 02...", "'Minute' mm"))
                combo.Items.Add(New TimeLineComboItem("01:01 AM, 01:02 AM...", "hh:mm tt"))
                combo.Items.Add(New TimeLineComboItem("1/18 01:01 AM, 1/18 01:02 AM...", "M/dd hh:mm tt"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Month
                combo.Items.Add(New TimeLineComboItem("January 2004, February 2004...", "MMMM yyy"))
                combo.Items.Add(New TimeLineComboItem("January 04, February 04...", "MMMM yy"))
                combo.Items.Add(New TimeLineComboItem("January, February...", "MMMM"))
                combo.Items.Add(New TimeLineComboItem("Jan, Feb...", "MMM"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Second
                combo.Items.Add(New TimeLineComboItem("01, 02...", "ss"))
                combo.Items.Add(New TimeLineComboItem("Second 01, Second 02...", "'Second' ss"))
                combo.Items.Add(New TimeLineComboItem("01:01:01 AM, 01:01:02 AM...", "hh:mm:ss tt"))
                combo.Items.Add(New TimeLineComboItem("1/18 01:01:01 AM, 1/18 01:01:02 AM...", "M/dd hh:mm:ss tt"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Week
                combo.Items.Add(New TimeLineComboItem("Jan 18 04, Jan 25 04...", "MMM dd, yy"))
                combo.Items.Add(New TimeLineComboItem("January 18 04, January 25 04...", "MMMM dd, yy"))
                combo.Items.Add(New TimeLineComboItem("January 18, January 25...", "MMMM dd"))
                combo.Items.Add(New TimeLineComboItem("Sunday 18, Sunday 25...", "dddd dd"))
                combo.Items.Add(New TimeLineComboItem("Sun 18, Sun 25", "ddd dd"))
                combo.Items.Add(New TimeLineComboItem("01/18, 01/25...", "MM/dd"))

            Case Janus.Windows.TimeLine.TimeLineInterval.Year
                combo.Items.Add(New TimeLineComboItem("2004, 2005...", "yyy"))
                combo.Items.Add(New TimeLineComboItem("04, 05...", "yy"))
                combo.Items.Add(New TimeLineComboItem("Year 2004, Year 2005...", "'Year' yyy"))
                combo.Items.Add(New TimeLineComboItem("Year 04, Year 05...", "'Year' yy"))
        End Select

        combo.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Does a linear search for the item whose Value equals the tier's current custom format. If
    ''' none matches, including when the format is one the list does not offer, the combo falls back
    ''' to Default at index 0.
    ''' </summary>
    Private Sub SelectCustomFormatItem(ByVal combo As ComboBox, ByVal customFormat As String)
        Dim tslCombo As TimeLineComboItem

        For Each tslCombo In combo.Items
            If tslCombo.Value = customFormat Then
                combo.SelectedItem = tslCombo
                Exit Sub
            End If
        Next
        combo.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' The format list depends on the interval, so it is refilled first and then the timeline's
    ''' current top tier format is reselected if it is still offered.
    ''' </summary>
    Private Sub cboTopTierInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTopTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(cboTopTierFormat, CType(cboTopTierInterval.SelectedItem, Janus.Windows.TimeLine.TimeLineInterval))
        SelectCustomFormatItem(cboTopTierFormat, Me.Timeline1.TopTier.CustomFormat)
    End Sub

    Private Sub cboMiddleTierInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMiddleTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(cboMiddleTierFormat, CType(cboMiddleTierInterval.SelectedItem, Janus.Windows.TimeLine.TimeLineInterval))
        SelectCustomFormatItem(cboMiddleTierFormat, Me.Timeline1.MiddleTier.CustomFormat)

        ' Keeps the top tier's interval index at or above the middle tier's. For example, with 7
        ' intervals, a top index of 1 and a new middle index of 3 move the top to 4. If the middle
        ' is on the last interval, the top is set equal to it because there is no higher index.
        If cboTopTierInterval.SelectedIndex < cboMiddleTierInterval.SelectedIndex Then
            If cboMiddleTierInterval.SelectedIndex = cboMiddleTierInterval.Items.Count - 1 Then
                cboTopTierInterval.SelectedIndex = cboMiddleTierInterval.SelectedIndex
            Else
                cboTopTierInterval.SelectedIndex = cboMiddleTierInterval.SelectedIndex + 1
            End If
        End If
    End Sub

    Private Sub cboBottomTierInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBottomTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(cboBottomTierFormat, CType(cboBottomTierInterval.SelectedItem, Janus.Windows.TimeLine.TimeLineInterval))
        SelectCustomFormatItem(cboBottomTierFormat, Me.Timeline1.BottomTier.CustomFormat)

        ' Same rule one level down: the middle index is pushed above the bottom index, and that
        ' change fires the middle handler, which may push the top tier up in turn.
        If cboMiddleTierInterval.SelectedIndex < cboBottomTierInterval.SelectedIndex Then
            If cboBottomTierInterval.SelectedIndex = cboBottomTierInterval.Items.Count - 1 Then
                cboMiddleTierInterval.SelectedIndex = cboBottomTierInterval.SelectedIndex
            Else
                cboMiddleTierInterval.SelectedIndex = cboBottomTierInterval.SelectedIndex + 1
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Shows the template picker and continues only when it returns OK. A cancel changes nothing.
    ''' </summary>
    Private Sub uiBtnCreateProjectTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Try

            Dim FRM As New Classes.frmEntityTemplates
            If FRM.ShowDialog(Me.HostApplication) = Windows.Forms.DialogResult.OK Then
                ' A new toolkit preference object is built from the user's Personal folder, the
                ' framework's workgroup path and the current database. It replaces any earlier one
                ' before the entity definition screen uses it.
                Me.PreferencesToolkit = New Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase)
                Me.PreferencesToolkit.CurrentDatabaseName = Me.HostFramework.CurrentDatabase
                CustomSubEntity.OpenDefineEntityGallanex(Me.HostApplication, Me.HostFramework, Nothing, FRM.TemplateName, FRM.TemplateLocation, Me.PreferencesToolkit)
                ' The available views are reloaded after the entity definition screen returns, so
                ' a newly defined entity can appear among them.
                Me.AvailViewsDataTable = Me.PreferencesToolkit.LoadModulesDataSet(Me.HostFramework)
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCreateProjectTable_Click")
        End Try
    End Sub
End Class
