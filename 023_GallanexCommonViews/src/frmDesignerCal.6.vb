' Lets the user edit the designer calendar's preferences from one form. The holiday colour is
' stored in PreferencesCVP under "Schedule.HolidayColor" and read back into its button. Two track
' bars keep text labels in step with their values. An ordered list of users or resource sets is
' drawn with back colours taken from the "Rules" table of odsAvailUsers. The timeline tier combos
' refill their format lists and push higher tiers to larger intervals, cascading from bottom to
' middle to top. The last region opens an entity-template dialog and then reloads
' AvailViewsDataTable.
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.Runtime
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities

Imports System.IO


Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Declarations"

#End Region

#Region "Banner Preferences"
    ''' <summary>
    ''' Builds a fixed palette of 15 known colours laid out in 3 columns of 5 rows, with "more
    ''' colours" and automatic colour turned off. It then shows the saved holiday colour and only
    ''' afterwards attaches the change handler. Because of that order, the initial assignment cannot
    ''' reach UiColorButtonHoliday_SelectedColorChanged and write the preference back during setup.
    ''' </summary>
    Private Sub CreateHolidayColors()
        With UiColorButtonHoliday.ColorPicker
            .ShowMoreColorsButton = False
            .AutomaticColor = System.Drawing.Color.Empty
            .Columns = 3
            .ColorItemSize = New Size(16, 16)
            .AutomaticColor = Color.Empty
            ' Clearing first means a second call replaces the palette instead of appending another
            ' 15 entries.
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

            SetColorButtonHolidaytext()

            AddHandler .SelectedColorChanged, AddressOf UiColorButtonHoliday_SelectedColorChanged

        End With
    End Sub

    ''' <summary>
    ''' The handler is attached to the button's ColorPicker, so sender is cast to UIColorPicker. The
    ''' colour is saved by Name, for example "LightPink". Every palette entry is a named known
    ''' colour, so SetColorButtonHolidaytext can turn it back with Color.FromName. Errors are logged
    ''' and the preference is left as it was.
    ''' </summary>
    Private Sub UiColorButtonHoliday_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim c As Janus.Windows.EditControls.UIColorPicker = CType(sender, Janus.Windows.EditControls.UIColorPicker)
            PreferencesCVP.SetValue("Schedule.HolidayColor", c.SelectedColor.Name)
            ' Re-reads the preference so the button shows the value that was actually stored.
            SetColorButtonHolidaytext()
        Catch ex As Exception
            LogError.Write(ex, "UiColorButtonHoliday_SelectedColorChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored name and converts it with Color.FromName. Any exception is swallowed, which
    ''' leaves the button's current colour in place.
    ''' </summary>
    Private Sub SetColorButtonHolidaytext()
        Try
            Dim colorName As String = PreferencesCVP.GetValue("Schedule.HolidayColor")
            UiColorButtonHoliday.SelectedColor = System.Drawing.Color.FromName(colorName)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Scroll and ValueChanged both route to SetLabelBannerHeight, so the label follows either
    ''' event.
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
    ''' <summary>
    ''' Builds the label from the bar value; a value of 3 gives "3  timeless activities", with two
    ''' spaces. Errors are ignored and the old text stays.
    ''' </summary>
    Private Sub SetLabelBannerHeight()
        Try
            lblBannerHeight.Text = uitbarBannerHeight.Value.ToString & "  timeless activities"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Maps the bar index to a minute step: 0 to 5 give 5, 10, 15, 20, 30 and 60 minutes. Cases 6,
    ''' 7 and 8 have no body, so they and any other value keep the default text "Time Increments".
    ''' </summary>
    Private Sub SetLabelTimeIncrements()
        Try
            Dim timeIncrementText As String = "Time Increments"
            Select Case uitbarTimeIncrements.Value
                Case 0
                    timeIncrementText = "5 Minutes "
                Case 1
                    timeIncrementText = "10 Minutes"
                Case 2
                    timeIncrementText = "15 Minutes"
                Case 3
                    timeIncrementText = "20 Minutes"
                Case 4
                    timeIncrementText = "30 Minutes"
                Case 5
                    timeIncrementText = "60 Minutes"
                Case 6
                Case 7
                Case 8
            End Select
            lblTimeIncrements.Text = timeIncrementText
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
    ''' While auto-adjust is checked, both tier groups are disabled.
    ''' cboTimescaleTiers_SelectedIndexChanged also sets Enabled on these groups, so whichever
    ''' handler runs last decides their state.
    ''' </summary>
    Private Sub chkAutoAdjustTimeline_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoAdjustTimeline.CheckedChanged
        grbMiddleTier.Enabled = Not chkAutoAdjustTimeline.Checked
        grbTopTier.Enabled = Not chkAutoAdjustTimeline.Checked
    End Sub


#End Region

#Region "Available Users"
    ''' <summary>
    ''' Any radio change rebuilds lstOrder through LoadListBoxOrder.
    ''' </summary>
    Private Sub UiRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadListBoxOrder()
    End Sub

    ''' <summary>
    ''' Opens a standard ColorDialog seeded with the button's current colour. The button changes
    ''' only when the dialog returns OK; cancelling leaves the selection untouched.
    ''' </summary>
    Private Sub UiColorButton2_ColorPicker_MoreColorsButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButtonUsers.MoreColorsButtonClick
        Try

            Dim ColorDialog As New ColorDialog
            ColorDialog.Color = UiColorButtonUsers.SelectedColor

            If ColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                UiColorButtonUsers.SelectedColor = ColorDialog.Color
            End If

        Catch ex As Exception
            LogError.Write(ex, "UiColorButton2_ColorPicker_MoreColorsButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Move Up needs an item above the selection, Move Down needs one below, and the colour button
    ''' needs a selection. The colour handler is detached while the row's stored colour is shown.
    ''' That keeps this programmatic assignment from being treated as a user edit by
    ''' UiColorButton2_Click. It is reattached after the loop.
    ''' </summary>
    Private Sub lstOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            uiBtnColumnsMoveUp.Enabled = lstOrder.SelectedIndex > 0
            uiBtnColumnsMoveDown.Enabled = lstOrder.SelectedIndex < lstOrder.Items.Count - 1
            UiColorButtonUsers.Enabled = Not (lstOrder.SelectedIndex = -1)

            RemoveHandler UiColorButtonUsers.SelectedColorChanged, AddressOf UiColorButton2_Click
            For Each o As DataRow In odsAvailUsers.Tables("Rules").Rows
                ' Rows are matched by Column2 against the item's Name, and the first match wins. A
                ' DBNull back colour gives Nothing, which is Color.Empty. Otherwise the stored
                ' packed ARGB integer is decoded; for example, -65536 is opaque red.
                If CType(lstOrder.Items(lstOrder.SelectedIndex), ObjectNamed).Name = o("Column2").ToString Then
                    If o("FormatStyle_BackColor") Is DBNull.Value Then
                        UiColorButtonUsers.SelectedColor = Nothing
                    Else
                        Me.UiColorButtonUsers.SelectedColor = Color.FromArgb(CInt(o("FormatStyle_BackColor")))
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
    ''' Owner-draws each row: the background, then the name at the row's top-left corner, then a
    ''' colour swatch from the matching Rules row. A negative index, as in an empty list, draws only
    ''' the background.
    ''' </summary>
    Private Sub lstOrder_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstOrder.DrawItem
        e.DrawBackground()
        If e.Index < 0 Then Exit Sub
        Using foreBrush As New System.Drawing.SolidBrush(e.ForeColor)
            e.Graphics.DrawString(CType(lstOrder.Items(e.Index), ObjectNamed).Name, e.Font, foreBrush, e.Bounds.X, e.Bounds.Y)
        End Using

        For Each o As DataRow In odsAvailUsers.Tables("Rules").Rows
            If CType(lstOrder.Items(e.Index), ObjectNamed).Name = o("Column2").ToString Then
                If Not (o("FormatStyle_BackColor") Is DBNull.Value) Then
                    ' The swatch starts 130 pixels in and fills the rest of the row. With X=0 and
                    ' Width=300 it covers x 130 to 300, which is 170 pixels wide. Exit For sits
                    ' inside the colour check, so a matching row with a null colour lets scanning
                    ' continue to a later matching row.
                    Using Backbrush As System.Drawing.Brush = New System.Drawing.SolidBrush(Color.FromArgb(CInt(o("FormatStyle_BackColor"))))
                        e.Graphics.FillRectangle(Backbrush, New RectangleF(e.Bounds.X + 130, e.Bounds.Y, e.Bounds.Width - 130, e.Bounds.Height))
                    End Using
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Acts only when the resources radio is checked. It opens frmResourceSetBuilder for the
    ''' selected set file, which is the item value plus ".res" in the shared preference folder. It
    ''' then fills the builder's two lists, shows it modally, and finally reloads the resource sets
    ''' and rebuilds lstOrder.
    ''' </summary>
    Private Sub lbOrder_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiRadioResources.Checked Then
            Dim ResourcesGroup As New frmResourceSetBuilder(HostApplication, HostFramework, PreferencesCVP.PreferenceFolderShared, False)
            ' The set name shown to the user is the item value with ".res" removed.
            ResourcesGroup.txtSetName.Text = lstOrder.SelectedItem.value.ToString.Replace(".res", "")

            '-Load the selected Resources
            Dim odsResourcesGroup As New Rules
            odsResourcesGroup = LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.PreferenceFolderShared + lstOrder.SelectedItem.value + ".res")
            Dim view1 As New DataView
            ' Each host resource goes to the available list unless the set has an enabled row
            ' whose key equals the resource name. Disabled rows therefore count as not selected.
            ' Every resource scans every row.
            For Each actalResource As Act.Framework.ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources()
                Dim Found As Boolean = False
                view1.Table = odsResourcesGroup.Tables("Rules")
                view1.Sort = "SortID"
                For Each rowview2 As DataRowView In view1
                    If CBool(rowview2.Row("isEnabled")) And rowview2.Row("key").ToString = actalResource.Name Then
                        Found = True
                        Exit For
                    End If
                Next

                If Not Found Then
                    ResourcesGroup.lbAvail.Items.Add(New ObjectNamed(actalResource, actalResource.Name))
                End If
            Next

            '- Fill the selected Resources
            view1.Table = odsResourcesGroup.Tables("Rules")
            view1.Sort = "SortID"
            ' Walks the set's rows in SortID order, so lbSelected keeps the saved order. Only
            ' enabled rows are used. A key that matches no current host resource is skipped, and
            ' the first resource with a matching name is used.
            For Each rowview2 As DataRowView In view1
                If CBool(rowview2.Row("isEnabled")) Then
                    For Each actalResource As Act.Framework.ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources()
                        If rowview2.Row("key").ToString = actalResource.Name Then
                            ResourcesGroup.lbSelected.Items.Add(New ObjectNamed(actalResource, actalResource.Name))
                            Exit For
                        End If
                    Next
                End If
            Next
            ' Both lists show and return the ObjectNamed members named here.
            ResourcesGroup.lbAvail.DisplayMember = "DisplayName"
            ResourcesGroup.lbAvail.ValueMember = "Value"
            ResourcesGroup.lbSelected.DisplayMember = "DisplayName"
            ResourcesGroup.lbSelected.ValueMember = "Value"

            ' ShowDialog blocks until the builder closes, and the form is disposed only after
            ' that.
            ResourcesGroup.ShowDialog()
            ResourcesGroup.Dispose()

            '-Clean Up'
            odsResouces = LoadCalendarResourcesSetsFromXML(PreferencesCVP.xmlFileNameCalendarResourcesSets, PreferencesCVP.PreferenceFolderShared)
            LoadListBoxOrder()
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected item and reinserts it one place higher, then reselects it. For example,
    ''' index 2 moves to 1 and stays selected, so repeated clicks keep moving the same item. The
    ''' guard rules out the first row and no selection (-1).
    ''' </summary>
    Private Sub uiBtnColumnsMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnColumnsMoveUp.Click
        Try
            Dim o As ObjectNamed = CType(lstOrder.SelectedItem, ObjectNamed)
            Dim TempIndex As Integer = lstOrder.SelectedIndex
            If TempIndex > 0 AndAlso TempIndex <= lstOrder.Items.Count - 1 Then
                lstOrder.Items.Remove(o)
                lstOrder.Items.Insert(TempIndex - 1, o)
                lstOrder.SelectedIndex = TempIndex - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnColumnsMoveUp_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of Move Up, reinserting one place lower; for example, index 1 moves to 2. The guard
    ''' rules out the last row and no selection.
    ''' </summary>
    Private Sub uiBtnColumnsMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnColumnsMoveDown.Click
        Try
            Dim o As ObjectNamed = CType(lstOrder.SelectedItem, ObjectNamed)
            Dim TempIndex As Integer = lstOrder.SelectedIndex
            If TempIndex >= 0 AndAlso TempIndex < lstOrder.Items.Count - 1 Then
                lstOrder.Items.Remove(o)
                lstOrder.Items.Insert(TempIndex + 1, o)
                lstOrder.SelectedIndex = TempIndex + 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnColumnsMoveDown_Click")
        End Try
    End Sub
#End Region

#Region "Format TimeLine"
    ''' <summary>
    ''' Hands the live Timeline1 control to the settings form.
    ''' </summary>
    Private Sub UiBtnFormatTimeLineView_Click(sender As Object, e As EventArgs) Handles UiBtnFormatTimeLineView.Click
        Dim tlsf As New TimeLineSettingsForm
        tlsf.ShowSettingForm(Timeline1)
    End Sub
    ''' <summary>
    ''' AllTiers enables both the top and middle groups, OneTier disables both, and TwoTiers enables
    ''' only the middle group. Any other selection leaves the groups as they are.
    ''' </summary>
    Private Sub cboTimescaleTiers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTimescaleTiers.SelectedIndexChanged
        Select Case cboTimescaleTiers.SelectedItem
            Case Janus.Windows.TimeLine.TimescaleTiers.AllTiers
                grbTopTier.Enabled = True
                grbMiddleTier.Enabled = True
            Case Janus.Windows.TimeLine.TimescaleTiers.OneTier
                grbTopTier.Enabled = False
                grbMiddleTier.Enabled = False
            Case Janus.Windows.TimeLine.TimescaleTiers.TwoTiers
                grbTopTier.Enabled = False
                grbMiddleTier.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' Clears the combo and refills it. The first entry is always "Default", with an empty value.
    ''' After it come sample texts paired with .NET date format strings suited to the interval. An
    ''' interval not listed gets only Default. Index 0 is then selected.
    ''' </summary>
    Private Sub FillCustomFormatCombo(ByVal comboBox As System.Windows.Forms.ComboBox, ByVal interval As Janus.Windows.TimeLine.TimeLineInterval)
        comboBox.Items.Clear()
        comboBox.DisplayMember = "Text"
        comboBox.ValueMember = "Value"

        ' start from the default format
        comboBox.Items.Add(New TimeLineComboItem("Default", ""))

        Select Case interval
            Case Janus.Windows.TimeLine.TimeLineInterval.Days
                comboBox.Items.Add(New TimeLineComboItem("S, M...", "W"))
                comboBox.Items.Add(New TimeLineComboItem("S 18, M 19...", "W dd"))
                comboBox.Items.Add(New TimeLineComboItem("18, 19...", "dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sun, Mon...", "ddd"))
                comboBox.Items.Add(New TimeLineComboItem("Sunday, Monday...", "dddd"))
                comboBox.Items.Add(New TimeLineComboItem("Jan 18, Jan 19...", "MMM dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sunday, January 18, 2004...", "D"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Hours
                comboBox.Items.Add(New TimeLineComboItem("01, 02...", "HH"))
                comboBox.Items.Add(New TimeLineComboItem("Hour 1, Hour 2...", "'Hour' H"))
                comboBox.Items.Add(New TimeLineComboItem("1 AM, 2 AM...", "h tt"))
                comboBox.Items.Add(New TimeLineComboItem("1:00 AM, 2:00 AM...", "hh:mm tt"))
                comboBox.Items.Add(New TimeLineComboItem("1/18 1 AM, 1/19 2 AM", "M/dd h tt"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Minutes
                comboBox.Items.Add(New TimeLineComboItem("01, 02...", "mm"))
                comboBox.Items.Add(New TimeLineComboItem("Minute 01, Minute 02...", "'Minute' mm"))
                comboBox.Items.Add(New TimeLineComboItem("01:01 AM, 01:02 AM...", "hh:mm tt"))
                comboBox.Items.Add(New TimeLineComboItem("1/18 01:01 AM, 1/18 01:02 AM...", "M/dd hh:mm tt"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Months
                comboBox.Items.Add(New TimeLineComboItem("January 2004, February 2004...", "MMMM yyy"))
                comboBox.Items.Add(New TimeLineComboItem("January 04, February 04...", "MMMM yy"))
                comboBox.Items.Add(New TimeLineComboItem("January, February...", "MMMM"))
                comboBox.Items.Add(New TimeLineComboItem("Jan, Feb...", "MMM"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Seconds
                comboBox.Items.Add(New TimeLineComboItem("01, 02...", "ss"))
                comboBox.Items.Add(New TimeLineComboItem("Second 01, Second 02...", "'Second' ss"))
                comboBox.Items.Add(New TimeLineComboItem("01:01:01 AM, 01:01:02 AM...", "hh:mm:ss tt"))
                comboBox.Items.Add(New TimeLineComboItem("1/18 01:01:01 AM, 1/18 01:01:02 AM...", "M/dd hh:mm:ss tt"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Weeks
                comboBox.Items.Add(New TimeLineComboItem("Jan 18 04, Jan 25 04...", "MMM dd, yy"))
                comboBox.Items.Add(New TimeLineComboItem("January 18 04, January 25 04...", "MMMM dd, yy"))
                comboBox.Items.Add(New TimeLineComboItem("January 18, January 25...", "MMMM dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sunday 18, Sunday 25...", "dddd dd"))
                comboBox.Items.Add(New TimeLineComboItem("Sun 18, Sun 25", "ddd dd"))
                comboBox.Items.Add(New TimeLineComboItem("01/18, 01/25...", "MM/dd"))
            Case Janus.Windows.TimeLine.TimeLineInterval.Years
                comboBox.Items.Add(New TimeLineComboItem("2004, 2005...", "yyy"))
                comboBox.Items.Add(New TimeLineComboItem("04, 05...", "yy"))
                comboBox.Items.Add(New TimeLineComboItem("Year 2004, Year 2005...", "'Year' yyy"))
                comboBox.Items.Add(New TimeLineComboItem("Year 04, Year 05...", "'Year' yy"))
        End Select
        comboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Selects the first item whose Value equals customFormat exactly, and falls back to Default
    ''' when none does. For example, "ddd" under Days selects "Sun, Mon...", while an hour format
    ''' under Days gives Default.
    ''' </summary>
    Private Sub SelectCustomFormatItem(ByVal combo As System.Windows.Forms.ComboBox, ByVal customFormat As String)
        For Each item As TimeLineComboItem In combo.Items
            If item.Value = customFormat Then
                combo.SelectedItem = item
                Return
            End If
        Next
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Refills the top formats for the new interval and then reselects the timeline's current top
    ''' format. If that format is not offered for the new interval, the combo shows Default.
    ''' </summary>
    Private Sub cboTopTierInterval_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTopTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(cboTopTierFormat, cboTopTierInterval.SelectedItem)
        SelectCustomFormatItem(cboTopTierFormat, Timeline1.TopTier.CustomFormat)
    End Sub

    Private Sub cboMiddleTierInterval_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboMiddleTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(cboMiddleTierFormat, cboMiddleTierInterval.SelectedItem)
        SelectCustomFormatItem(cboMiddleTierFormat, Timeline1.MiddleTier.CustomFormat)

        ' Keeps the top tier's interval index above the middle tier's. If the middle index passes
        ' the top index, the top is set one index beyond the middle, or equal to it when the
        ' middle is on the last entry. With the middle at 3, the top at 1 and 7 entries, the top
        ' becomes 4. That change raises cboTopTierInterval_SelectedIndexChanged, which refills the
        ' top formats.
        If cboTopTierInterval.SelectedIndex < cboMiddleTierInterval.SelectedIndex Then
            If cboMiddleTierInterval.SelectedIndex = cboMiddleTierInterval.Items.Count - 1 Then
                cboTopTierInterval.SelectedIndex = cboMiddleTierInterval.SelectedIndex
            Else
                cboTopTierInterval.SelectedIndex = cboMiddleTierInterval.SelectedIndex + 1
            End If
        End If
    End Sub

    Private Sub cboBottomTierInterval_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboBottomTierInterval.SelectedIndexChanged
        FillCustomFormatCombo(cboBottomTierFormat, CType(cboBottomTierInterval.SelectedItem, Janus.Windows.TimeLine.TimeLineInterval))
        SelectCustomFormatItem(cboBottomTierFormat, Timeline1.BottomTier.CustomFormat)

        ' Applies the same rule from bottom to middle. Changing the middle index raises its own
        ' handler, so the adjustment cascades to the top tier. With 7 entries, bottom 5, middle 2
        ' and top 3: the middle becomes 6, then the top becomes 6 because 6 is the last index.
        If cboMiddleTierInterval.SelectedIndex < cboBottomTierInterval.SelectedIndex Then
            If cboBottomTierInterval.SelectedIndex = cboBottomTierInterval.Items.Count - 1 Then
                cboMiddleTierInterval.SelectedIndex = cboBottomTierInterval.SelectedIndex
            Else
                cboMiddleTierInterval.SelectedIndex = cboBottomTierInterval.SelectedIndex + 1
            End If
        End If
    End Sub
#End Region
#Region "Masterfile Builder"

    ''' <summary>
    ''' Shows the entity-template dialog and acts only on OK. It builds a Preferences_Impact rooted
    ''' at the toolkit support folder, the workgroup path and the current database. It then opens
    ''' the entity definition with the chosen template name and location. Afterwards it reloads
    ''' AvailViewsDataTable from the same preferences object. Errors are logged.
    ''' </summary>
    Private Sub uiBtnCreateProjectTable_Click(sender As Object, e As EventArgs)
        Try
            Dim frmEFP As New frmEntityTemplates
            If frmEFP.ShowDialog(HostApplication) = Windows.Forms.DialogResult.OK Then
                ' The folder is built by plain concatenation: preference path, a backslash, the
                ' support folder name, then "Gallanex.UI.Toolkit\".
                PreferencesToolkit = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\",
                                                            HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                PreferencesToolkit.CurrentDatabaseName = HostFramework.CurrentDatabase

                CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, Nothing, frmEFP.TemplateName, frmEFP.TemplateLocation, PreferencesToolkit)
                AvailViewsDataTable = PreferencesToolkit.LoadModulesDataSet(HostFramework)
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCreateProjectTable_Click")
        End Try
    End Sub

#End Region

End Class
