' Loads the calendar designer's settings into its controls and reacts to the user's edits.
' LoadListBoxOrder fills the column-order list from whichever dataset the checked radio button
' selects, and enables or disables the ordering controls to match. The resource manager button and
' the active-users checkbox reload data and then call it again. BindGoogleCalendar binds
' XML-backed rules to a grid with its handlers detached; the cell-change handler writes each
' checkbox toggle back to that dataset and its file. PopulateDropDownTimeLine fills the timeline
' tier controls from stored preferences or defaults, and the remaining handlers drive font and
' colour dialogs and labels.
Imports Act.Framework
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.Dock
Imports System.Drawing
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports Gallanex.Common.DocEngine
Imports Janus.Windows.TimeLine

Partial Public Class frmDesignerCal
    Inherits FormGallanex

#Region " Calendar Settings "
    ''' <summary>
    ''' Rebuilds lstOrder from one of four datasets (users, resources, types, priorities), chosen by
    ''' the checked radio button. Each source is read through a DataView sorted on SortID, so rows
    ''' stored with SortID 3, 1, 2 are listed in the order 1, 2, 3. Only the branch whose radio is
    ''' checked fills the list, and each branch clears it again first.
    ''' </summary>
    Private Sub LoadListBoxOrder()
        Try
            lstOrder.ValueMember = "Value"
            lstOrder.DisplayMember = "Name"
            ' mOrderItems is reset to an empty list here, but this method never adds to it.
            mOrderItems = New ArrayList()
            lstOrder.Items.Clear()
            ' In "all" mode no branch below fills the list, so it stays empty and the ordering
            ' controls are disabled.
            If (UiRadioAll.Checked) Then
                lstOrder.Enabled = False
                uiBtnColumnsMoveUp.Enabled = False
                uiBtnColumnsMoveDown.Enabled = False
                numDayColums.Enabled = False
                lblDayColums.Enabled = False
            End If
            ' The users colour button is only usable while ordering by user.
            If (UiRadioUser.Checked) Then
                UiColorButtonUsers.Enabled = True
            Else
                UiColorButtonUsers.Enabled = False
            End If

            ' The multi-column resource tracking panel is tied to resource mode alone.
            If (UiRadioResources.Checked) Then
                pnlMultiColumnResourceTracking.Enabled = True

            Else
                pnlMultiColumnResourceTracking.Enabled = False

            End If

            If (UiRadioUser.Checked) Then
                lstOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                numDayColums.Enabled = True
                lblDayColums.Enabled = True

                Dim vDV As New DataView
                vDV.Table = odsAvailUsers.Tables("Rules")
                vDV.Sort = "SortID"

                lstOrder.Items.Clear()

                For Each rowView As DataRowView In vDV
                    ' The preference is read again for every row. When it is "TRUE", each row's
                    ' Key is parsed as a Guid and looked up, and only users whose Status is Active
                    ' are listed.
                    If (PreferencesToolkit.GetValue("Calendar.OnlyActiveUsers") = "TRUE") Then

                        Dim vUSer As IFWUser = HostFramework.Users.GetUser(New Guid(rowView("Key").ToString()))
                        If (vUSer.Status = Act.Framework.Users.Status.Active) Then
                            ' In user mode the item's value is the row's KEY and its display text
                            ' is Column2. The other modes use Column2 for both.
                            lstOrder.Items.Add(New ObjectNamed(rowView.Row("KEY"), rowView.Row("Column2")))
                        End If

                    Else

                        lstOrder.Items.Add(New ObjectNamed(rowView.Row("KEY"), rowView.Row("Column2")))

                    End If

                Next
            End If

            If (UiRadioResources.Checked) Then
                lstOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                numDayColums.Enabled = True
                lblDayColums.Enabled = True

                Dim vDV As New DataView
                vDV.Table = odsResouces.Tables("Rules")
                vDV.Sort = "SortID"

                lstOrder.Items.Clear()
                For Each rowView As DataRowView In vDV
                    ' Resource, type and priority items use Column2 as both value and name, so two
                    ' rows with the same Column2 produce items that cannot be told apart.
                    lstOrder.Items.Add(New ObjectNamed(rowView.Row("Column2"), rowView.Row("Column2")))
                Next
            End If

            If (UiRadioType.Checked) Then
                lstOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                numDayColums.Enabled = True
                lblDayColums.Enabled = True

                Dim vDV As New DataView
                vDV.Table = odsTypes.Tables("Rules")
                vDV.Sort = "SortID"
                lstOrder.Items.Clear()
                For Each rowView As DataRowView In vDV
                    lstOrder.Items.Add(New ObjectNamed(rowView.Row("Column2"), rowView.Row("Column2")))
                Next
            End If

            If (UiRadioPriorityName.Checked) Then
                lstOrder.Enabled = True
                uiBtnColumnsMoveUp.Enabled = True
                uiBtnColumnsMoveDown.Enabled = True
                numDayColums.Enabled = True
                lblDayColums.Enabled = True

                Dim vDV As New DataView
                vDV.Table = odsPriorities.Tables("Rules")
                vDV.Sort = "SortID"
                lstOrder.Items.Clear()
                For Each rowView As DataRowView In vDV
                    lstOrder.Items.Add(New ObjectNamed(rowView.Row("Column2"), rowView.Row("Column2")))
                Next
            End If


        Catch ex As Exception
            ' Errors are logged and swallowed, so the list can be left partly filled, with the
            ' control states already changed above.
            LogError.Write(ex, "ColumnDesigner:LoadListBoxOrder")
        End Try
    End Sub

    Private Sub BindGoogleCalendar()

        ' Replaces oDSCalendarGoogle with a fresh load from its XML file and rebinds the grid to
        ' the rule rows, ordered by SortID.
        Try
            'Ignore changes when populating the grid ...
            RemoveHandler GridEX_Google.CellValueChanged, New ColumnActionEventHandler(AddressOf GridEX_Google_CellValueChanged)
            ' Both handlers are detached while rebinding so that binding does not write back to
            ' the file. Because each is removed before it is re-added, repeated calls leave
            ' exactly one subscription.
            RemoveHandler GridEX_Google.LoadingRow, New RowLoadEventHandler(AddressOf GridEX_Google_LoadingRow)

            ' This dataset is the one GridEX_Google_CellValueChanged later edits and saves, so it
            ' must be reloaded before the grid is rebound.
            oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)

            Dim vSortGEX As ArrayList = New ArrayList
            For Each r As DataRow In oDSCalendarGoogle.Tables("Rules").Rows
                ' Each Rules row becomes one grid object keyed on COLUMN2; that key is what the
                ' change handler later matches against Column2.
                vSortGEX.Add(GridExFunctions.GridExBase(GridEX_Google, r, 0, "COLUMN2", Nothing))
            Next
            ' The sort covers the whole list, from index 0 to Count - 1, ordered by the SortID of
            ' each object.
            Arrays.SortObjectCol(vSortGEX, 0, vSortGEX.Count - 1, "SortID")
            GridEX_Google.SetDataBinding(vSortGEX, "")

        Catch ex As Exception
            LogError.Write(ex, "BindGoogleCalendar : ")
        Finally
            ' The handlers are re-attached in Finally so the grid keeps reacting to edits even
            ' when loading or binding threw.
            AddHandler GridEX_Google.CellValueChanged, New ColumnActionEventHandler(AddressOf GridEX_Google_CellValueChanged)
            AddHandler GridEX_Google.LoadingRow, New RowLoadEventHandler(AddressOf GridEX_Google_LoadingRow)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors each bound object's Enabled flag into the row checkbox. Group and header rows are
    ''' skipped because only Record rows carry a format-condition object.
    ''' </summary>
    Private Sub GridEX_Google_LoadingRow(sender As Object, e As RowLoadEventArgs)
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Google_LoadingRow : ")
        End Try

    End Sub

    Private Sub GridEX_Google_CellValueChanged(sender As Object, e As ColumnActionEventArgs)
        Try
            ' Only the selector (checkbox) column is persisted; edits to other columns are ignored
            ' here.
            If e.Column.ActAsSelector Then
                Dim vChecked As Boolean = False
                vChecked = GridEX_Google.GetRow.IsChecked
                ' The current row's key is compared with Column2 of every Rules row. All matching
                ' rows take the new checked state, and rows whose Column2 is DBNull are skipped.
                Dim vRecordKey As String = GridEX_Google.GetRow.DataRow.Key
                For Each r As DataRow In oDSCalendarGoogle.Tables("Rules").Rows
                    If Not r("Column2") Is DBNull.Value Then
                        If (r("Column2").ToString() = vRecordKey) Then
                            r("isEnabled") = vChecked
                            CType(GridEX_Google.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled = vChecked
                        End If
                    End If
                Next
                ' AcceptChanges clears the row states before the whole dataset is written back
                ' with its schema, so each toggle is saved to the file at once.
                oDSCalendarGoogle.Tables("Rules").AcceptChanges()
                oDSCalendarGoogle.WriteXml(PreferencesCVP.xmlFileNameCalendarGoogle, XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Google_CellValueChanged : ")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the timeline tier controls from the Timeline.* preferences. With no stored interval, a
    ''' tier defaults to top Days, middle Weeks and bottom Months, each with the first format and a
    ''' count of 1.
    ''' </summary>
    Private Sub PopulateDropDownTimeLine()

        Try
            ' With no timeline control, only the warning label is shown and no control is filled.
            If (Timeline1 Is Nothing) Then
                lblTmelineWarning.Visible = True
                Exit Sub
            End If
            ' Only the tier and interval combos are cleared and refilled here; the format combos
            ' are searched below but not filled by this method.
            cboTimescaleTiers.Items.Clear()
            cboTopTierInterval.Items.Clear()
            cboMiddleTierInterval.Items.Clear()
            cboBottomTierInterval.Items.Clear()

            cboTimescaleTiers.Items.Add(TimescaleTiers.ThreeTiers)
            cboTimescaleTiers.Items.Add(TimescaleTiers.TwoTiers)
            cboTimescaleTiers.Items.Add(TimescaleTiers.OneTier)
            ' The stored text is compared with each enum's ToString name. A value that matches
            ' nothing leaves the selection unchanged, and an empty value selects OneTier.
            If (PreferencesCVP.GetValue("Timeline.TimescaleTiers") <> String.Empty) Then
                For Each it As TimescaleTiers In cboTimescaleTiers.Items
                    If (it.ToString() = PreferencesCVP.GetValue("Timeline.TimescaleTiers")) Then
                        cboTimescaleTiers.SelectedItem = it
                        Exit For
                    End If
                Next
            Else
                cboTimescaleTiers.SelectedItem = TimescaleTiers.OneTier
            End If


            cboTopTierInterval.Items.Add(TimeLineInterval.Decades)
            cboTopTierInterval.Items.Add(TimeLineInterval.Years)
            cboTopTierInterval.Items.Add(TimeLineInterval.Quarters)
            cboTopTierInterval.Items.Add(TimeLineInterval.Months)
            cboTopTierInterval.Items.Add(TimeLineInterval.Weeks)
            cboTopTierInterval.Items.Add(TimeLineInterval.Days)
            cboTopTierInterval.Items.Add(TimeLineInterval.Hours)

            If (PreferencesCVP.GetValue("Timeline.IntervalSize") <> String.Empty) Then
                ' CInt raises an error on non-numeric text, and the catch below then skips all
                ' remaining tiers. Missing values default to 40.
                nudSize.Value = CInt(PreferencesCVP.GetValue("Timeline.IntervalSize"))
            Else
                nudSize.Value = 40
            End If

            If (PreferencesCVP.GetValue("Timeline.RowHeight") <> String.Empty) Then
                nudHeight.Value = CInt(PreferencesCVP.GetValue("Timeline.RowHeight"))
            Else
                nudHeight.Value = 40
            End If

            ' A tier's format and count are restored only when its interval is stored; otherwise
            ' all three fall back to defaults together.
            If (PreferencesCVP.GetValue("Timeline.TopTier.Interval") <> String.Empty) Then
                For Each it As TimeLineInterval In cboTopTierInterval.Items
                    If (it.ToString() = PreferencesCVP.GetValue("Timeline.TopTier.Interval")) Then
                        cboTopTierInterval.SelectedItem = it
                        Exit For
                    End If
                Next
                For Each it In cboTopTierFormat.Items
                    ' Format items are matched on their late-bound value member against the stored
                    ' custom format string.
                    If (it.value = PreferencesCVP.GetValue("Timeline.TopTier.CustomFormat")) Then
                        cboTopTierFormat.SelectedItem = it
                        Exit For
                    End If
                Next
                If (PreferencesCVP.GetValue("Timeline.TopTier.Count") <> String.Empty) Then
                    ' The stored text is converted to the numeric box's Decimal. A value outside
                    ' the control's minimum and maximum raises an error, which the catch below
                    ' logs.
                    nudTopTierCount.Value = PreferencesCVP.GetValue("Timeline.TopTier.Count")
                End If
            Else
                cboTopTierInterval.SelectedItem = TimeLineInterval.Days
                cboTopTierFormat.SelectedIndex = 0
                nudTopTierCount.Value = 1

            End If

            ' Same pattern as the top tier, with Weeks as the default interval.
            cboMiddleTierInterval.Items.Add(TimeLineInterval.Decades)
            cboMiddleTierInterval.Items.Add(TimeLineInterval.Years)
            cboMiddleTierInterval.Items.Add(TimeLineInterval.Quarters)
            cboMiddleTierInterval.Items.Add(TimeLineInterval.Months)
            cboMiddleTierInterval.Items.Add(TimeLineInterval.Weeks)
            cboMiddleTierInterval.Items.Add(TimeLineInterval.Days)
            cboMiddleTierInterval.Items.Add(TimeLineInterval.Hours)

            If (PreferencesCVP.GetValue("Timeline.MiddleTier.Interval") <> String.Empty) Then
                For Each it As TimeLineInterval In cboMiddleTierInterval.Items
                    If (it.ToString() = PreferencesCVP.GetValue("Timeline.MiddleTier.Interval")) Then
                        cboMiddleTierInterval.SelectedItem = it
                        Exit For
                    End If
                Next
                For Each it In cboMiddleTierFormat.Items
                    If (it.value = PreferencesCVP.GetValue("Timeline.MiddleTier.CustomFormat")) Then
                        cboMiddleTierFormat.SelectedItem = it
                        Exit For
                    End If
                Next
                If (PreferencesCVP.GetValue("Timeline.MiddleTier.Count") <> String.Empty) Then
                    nudMiddleTierCount.Value = PreferencesCVP.GetValue("Timeline.MiddleTier.Count")
                End If
            Else
                cboMiddleTierInterval.SelectedItem = TimeLineInterval.Weeks
                cboMiddleTierFormat.SelectedIndex = 0
                nudMiddleTierCount.Value = 1
            End If

            ' Same pattern again, with Months as the default interval.
            cboBottomTierInterval.Items.Add(TimeLineInterval.Decades)
            cboBottomTierInterval.Items.Add(TimeLineInterval.Years)
            cboBottomTierInterval.Items.Add(TimeLineInterval.Quarters)
            cboBottomTierInterval.Items.Add(TimeLineInterval.Months)
            cboBottomTierInterval.Items.Add(TimeLineInterval.Weeks)
            cboBottomTierInterval.Items.Add(TimeLineInterval.Days)
            cboBottomTierInterval.Items.Add(TimeLineInterval.Hours)

            If (PreferencesCVP.GetValue("Timeline.BottomTier.Interval") <> String.Empty) Then
                For Each it As TimeLineInterval In cboBottomTierInterval.Items
                    If (it.ToString() = PreferencesCVP.GetValue("Timeline.BottomTier.Interval")) Then
                        cboBottomTierInterval.SelectedItem = it
                        Exit For
                    End If
                Next
                For Each it In cboBottomTierFormat.Items
                    If (it.value = PreferencesCVP.GetValue("Timeline.BottomTier.CustomFormat")) Then
                        cboBottomTierFormat.SelectedItem = it
                        Exit For
                    End If
                Next
                If (PreferencesCVP.GetValue("Timeline.BottomTier.Count") <> String.Empty) Then
                    nudBottomTierCount.Value = PreferencesCVP.GetValue("Timeline.BottomTier.Count")
                End If
            Else
                cboBottomTierInterval.SelectedItem = TimeLineInterval.Months
                cboBottomTierFormat.SelectedIndex = 0
                nudBottomTierCount.Value = 1
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateDropDownTimeLine ")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The mapping is inverted: checking the box stores "FALSE" for the grouping-field warning, and
    ''' unchecking it stores "TRUE".
    ''' </summary>
    Private Sub UiChkDisplayWarning_CheckedChanged(sender As Object, e As EventArgs)
        If sender.checked Then
            PreferencesCVP.SetValue("Calendar.ColumnGroupingFieldWarning", "FALSE")
        Else
            PreferencesCVP.SetValue("Calendar.ColumnGroupingFieldWarning", "TRUE")
        End If
    End Sub

    ''' <summary>
    ''' The shared FontDialog1 starts from the current backing field. The property is assigned only
    ''' on OK, so Cancel leaves the font unchanged.
    ''' </summary>
    Private Sub btnPrintDayFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintDayFont.Click
        Try
            FontDialog1.Font = _PrintDayFont
            If (FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                PrintDayFont = FontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnPrintDayFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog pattern for the week print font.
    ''' </summary>
    Private Sub btnPrintWeekFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintWeekFont.Click
        Try
            FontDialog1.Font = _PrintWeekFont
            If (FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                PrintWeekFont = FontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnPrintWeekFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog pattern for the month print font.
    ''' </summary>
    Private Sub btnPrintMonthFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintMonthFont.Click
        Try
            FontDialog1.Font = _PrintMonthFont
            If (FontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                PrintMonthFont = FontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnPrintMonthFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog pattern for the date heading print font.
    ''' </summary>
    Private Sub btnHeading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeading.Click
        Try
            FontDialog1.Font = _PrintDateHeadingFont
            If (FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                PrintDateHeadingFont = FontDialog1.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnHeading_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog pattern for the print header font; no Handles clause is attached to this method.
    ''' </summary>
    Private Sub btnHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            FontDialog1.Font = _PrintHeaderFont
            If (FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                PrintHeaderFont = FontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnHeaderFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog pattern for the print footer font; no Handles clause is attached to this method.
    ''' </summary>
    Private Sub btnFooterFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            FontDialog1.Font = _PrintFooterFont
            If (FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                PrintFooterFont = FontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnFooterFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking either the button or the swatch label opens the dialog. The label's BackColor holds
    ''' the chosen colour and seeds the dialog each time.
    ''' </summary>
    Private Sub btnAcceptedColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptedColor.Click, lblBkgAcceptedColor.Click
        cldStyle.Color = lblBkgAcceptedColor.BackColor
        If (cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            lblBkgAcceptedColor.BackColor = cldStyle.Color
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the tentative background colour, which is kept in its own label.
    ''' </summary>
    Private Sub btnTentativeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTentativeColor.Click, lblBkgTentativeColor.Click
        cldStyle.Color = lblBkgTentativeColor.BackColor
        If (cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            lblBkgTentativeColor.BackColor = cldStyle.Color
        End If
    End Sub

    Private Sub uitbarAppointmentHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarAppointmentHeight.ValueChanged
        ' Shows the track bar value with its unit, for example 20 becomes "20 Pixels".
        lblAppointmentHeight.Text = uitbarAppointmentHeight.Value.ToString() + " Pixels"
    End Sub

    Private Sub uitbarNumberOfWeeks_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarNumberOfWeeks.ValueChanged
        ' Shows the week count with its unit, for example 4 becomes "4 weeks".
        lblNumberOfWeeks.Text = uitbarNumberOfWeeks.Value.ToString() + " weeks"
    End Sub

    Private Sub uiBtnACTResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnACTResources.Click
        ' Opens the host's resource manager, passing an empty string.
        HostApplication.UIActivityManager.ManageResources("")
    End Sub

    Private Sub uibtnManagerResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnManagerResources.Click
        Try
            ' The resource set dialog is modal and is disposed once closed. Afterwards odsResouces
            ' is reloaded so LoadListBoxOrder sees any edits made in it.
            Dim vFrm As New Gallanex.Common.Views.frmResourceSets(HostApplication, HostFramework, PreferencesCVP)
            vFrm.ShowDialog()
            vFrm.Dispose()
            ' A "TRUE" switch loads resource sets from the shared preference folder; any other
            ' value loads plain resources from their own file.
            If (PreferencesCVP.GetValue("ResourceSet.Switch") = "TRUE") Then
                odsResouces = LoadCalendarResourcesSetsFromXML(PreferencesCVP.xmlFileNameCalendarResourcesSets, PreferencesCVP.PreferenceFolderShared)
            Else
                odsResouces = LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarResources)
            End If
            LoadListBoxOrder()
        Catch ex As Exception
            LogError.Write(ex, "uibtnManagerResources_Click")
        End Try
    End Sub

    Private Sub uiChkOnlyActiveUsers_CheckedChanged(sender As Object, e As EventArgs)
        ' Re-runs the list build. The active-only filter is read from the Calendar.OnlyActiveUsers
        ' preference inside LoadListBoxOrder, not from this checkbox.
        LoadListBoxOrder()
    End Sub

End Class
