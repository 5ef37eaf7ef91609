' Fills and handles the option controls of a calendar designer form: the column order list, a grid
' of Google calendars, the timeline tier drop-downs, print fonts, appointment colours and resource
' management. LoadListBoxOrder picks the data set that feeds lstOrder from whichever grouping
' radio button is checked, and it runs again after resources are managed or the active-users
' option changes. The Google grid is loaded from an XML preferences file, and every tick in it is
' written straight back to that file. Timeline drop-downs and counters are restored from
' PreferencesCVP keys, with fixed defaults when a key is empty.
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.TimeLine
Imports System.Web.Mail
Imports System.Security.Cryptography

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.Log
Imports Gallanex.Common.GridEx


Imports Act.Framework
Imports Act.Framework.Interfaces
Imports Act.UI


Partial Public Class frmDesignerCal
    Inherits Classes.CustomControls.FormGallanex

#Region "Methods - Private"
    ''' <summary>
    ''' Rebuilds lstOrder from the grouping mode. The mode blocks are separate If statements, so
    ''' only the block of the checked radio adds items, and each block reads its own data set's
    ''' "Rules" table. With no mode block checked, the list stays empty after the Clear below.
    ''' mOrderItems is only reset here, not filled.
    ''' </summary>
    Private Sub LoadListBoxOrder()
        Try

            ' The list shows each item's Name member and reports its Value member, so every item
            ' added below must expose both.
            Me.lstOrder.ValueMember = "Value"
            Me.lstOrder.DisplayMember = "Name"

            mOrderItems = New ArrayList

            lstOrder.Items.Clear()

            ' The All mode adds no items, so the list and the move buttons are disabled, because
            ' there is nothing to reorder.
            If UiRadioAll.Checked = True Then
                Me.lstOrder.Enabled = False
                Me.uiBtnColumnsMoveUp.Enabled = False
                Me.uiBtnColumnsMoveDown.Enabled = False
            End If

            ' The user colour button is usable only when the columns are grouped by user.
            If UiRadioUser.Checked = True Then
                Me.UiColorButtonUsers.Enabled = True
            Else
                Me.UiColorButtonUsers.Enabled = False
            End If

            ' The multi-column resource panel applies only to resource grouping, so it is disabled
            ' in every other mode.
            If UiRadioResources.Checked = True Then
                Me.pnlMultiColumnResourceTracking.Enabled = True
            Else
                Me.pnlMultiColumnResourceTracking.Enabled = False
            End If

            If UiRadioUser.Checked = True Then
                Me.lstOrder.Enabled = True
                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True
                ' Sorting the view on SortID makes the list follow the saved order; rows with
                ' SortID 3, 1, 2 are listed as 1, 2, 3.
                Dim ds As New DataView
                ds.Table = Me.odsAvailUsers.Tables("Rules")
                ds.Sort = "SortID"

                lstOrder.Items.Clear()

                For Each dr As DataRowView In ds

                    ' The preference is read again for every row. Any value other than "TRUE",
                    ' including an empty one, lists every user.
                    Dim Onlyactive As String = PreferencesToolkit.GetValue("Calendar.OnlyActiveUsers")
                    If Onlyactive = "TRUE" Then
                        'Check if this user is active

                        Dim active = HostFramework.Users.GetUser(New Guid(dr.Item("Key").ToString)).Status
                        ' Each row's Key is parsed as a Guid to look the user up. A Key that is
                        ' not a Guid throws, the Catch logs it, and the list keeps only the users
                        ' added before that row.
                        If active = Act.Framework.Users.Status.Active Then
                            ' User items carry the KEY column as their value and Column2 as their
                            ' text, while resources, types and priorities use Column2 for both.
                            lstOrder.Items.Add(New ObjectNamed(dr.Row.Item("KEY"), CType(dr.Row.Item("Column2"), String)))
                        End If

                    Else
                        lstOrder.Items.Add(New ObjectNamed(dr.Row.Item("KEY"), CType(dr.Row.Item("Column2"), String)))
                    End If

                Next
            End If

            If UiRadioResources.Checked = True Then
                Me.lstOrder.Enabled = True

                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True

                Dim ds As New DataView
                ds.Table = Me.odsResouces.Tables("Rules")
                ds.Sort = "SortID"

                lstOrder.Items.Clear()

                ' Resource items are identified by their Column2 text, so two resources with the
                ' same name give two items with equal values.
                For Each dr As DataRowView In ds
                    'Use these to populate the order options
                    lstOrder.Items.Add(New ObjectNamed(dr.Row.Item("Column2"), CType(dr.Row.Item("Column2"), String)))
                Next
            End If


            If UiRadioType.Checked = True Then
                Me.lstOrder.Enabled = True
                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True
                Dim ds As New DataView
                ds.Table = Me.odsTypes.Tables("Rules")
                ds.Sort = "SortID"

                lstOrder.Items.Clear()

                For Each dr As DataRowView In ds
                    'Use these to populate the order options
                    lstOrder.Items.Add(New ObjectNamed(dr.Row.Item("Column2"), CType(dr.Row.Item("Column2"), String)))
                Next
            End If

            If UiRadioPriorityName.Checked = True Then
                Me.lstOrder.Enabled = True
                Me.uiBtnColumnsMoveUp.Enabled = True
                Me.uiBtnColumnsMoveDown.Enabled = True
                Dim ds As New DataView
                ds.Table = Me.odsPriorities.Tables("Rules")
                ds.Sort = "SortID"

                lstOrder.Items.Clear()

                For Each dr As DataRowView In ds
                    'Use these to populate the order options
                    lstOrder.Items.Add(New ObjectNamed(dr.Row.Item("Column2"), CType(dr.Row.Item("Column2"), String)))
                Next
            End If


        Catch ex As Exception
            ' On any failure the list keeps whatever was added before the exception, and the
            ' enabled states set above stay as they are.
            LogError.Write(ex, "ColumnDesigner:LoadListBoxOrder")
        End Try

    End Sub


#Region "Google"
    ''' <summary>
    ''' Reloads the Google calendar rules from the XML file on every call, converts each row for the
    ''' grid, sorts the result by SortID and binds it.
    ''' </summary>
    Private Sub BindGoogleCalendar()
        Try
            ' Handlers are detached while the grid is rebound so that binding does not run
            ' CellValueChanged, which writes the preferences file. They are attached again once
            ' the binding is done, also when the load or binding fails.
            RemoveHandler Me.GridEX_Google.CellValueChanged, AddressOf GridEX_Google_CellValueChanged
            RemoveHandler GridEX_Google.LoadingRow, AddressOf Me.GridEX_Google_LoadingRow

            ' oDSCalendarGoogle is replaced here, and CellValueChanged later edits and saves this
            ' same instance.
            oDSCalendarGoogle = LoadCalendarGoogleFromXML(PreferencesCVP.xmlFileNameCalendarGoogle)

            Dim colGoogleCalendarList As New ArrayList
            Dim dr As DataRow
            Dim googleCalendarKey As Guid

            For Each dr In Me.oDSCalendarGoogle.Tables("Rules").Rows
                ' Each "Rules" row is passed with its COLUMN2 field to GridExFunctions.GridExBase,
                ' and the returned objects are what the grid binds to.
                colGoogleCalendarList.Add(GridExFunctions.GridExBase(Me.GridEX_Google, dr, 0, "COLUMN2", googleCalendarKey))
            Next

            ' The whole list, from index 0 to Count - 1, is sorted by SortID so the grid rows
            ' follow the saved order.
            Utilities.Arrays.SortObjectCol(colGoogleCalendarList, 0, colGoogleCalendarList.Count - 1, "SortID")

            GridEX_Google.SetDataBinding(colGoogleCalendarList, "")

        Catch ex As Exception
            LogError.Write(ex, "BindGoogleCalendar : ")
        Finally
            AddHandler Me.GridEX_Google.CellValueChanged, AddressOf GridEX_Google_CellValueChanged
            AddHandler GridEX_Google.LoadingRow, AddressOf Me.GridEX_Google_LoadingRow
        End Try

    End Sub

    ''' <summary>
    ''' Sets each record row's check box from the Enabled flag of the object bound to it. Group and
    ''' header rows are skipped because they carry no bound object of that type.
    ''' </summary>
    Private Sub GridEX_Google_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                ' The cast assumes every bound row is a myGridEXFormatCondition, as built in
                ' BindGoogleCalendar. If another type is bound, the cast fails and is logged.
                e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Google_LoadingRow : ")
        End Try

    End Sub

    ''' <summary>
    ''' Only a change in the selector column acts here. It copies the tick of the row returned by
    ''' GetRow to every "Rules" row whose Column2 equals that row's Key, and to the bound object,
    ''' then saves the file.
    ''' </summary>
    Private Sub GridEX_Google_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        Try
            If e.Column.ActAsSelector = True Then

                Dim MyRowValue As Boolean = False
                MyRowValue = GridEX_Google.GetRow.IsChecked

                Dim googleCalendarKey As String = GridEX_Google.GetRow.DataRow.Key

                For Each dr As DataRow In oDSCalendarGoogle.Tables("Rules").Rows
                    ' Rows with a null Column2 are skipped before the comparison, because
                    ' comparing DBNull with a string would throw.
                    If dr.Item("Column2") IsNot DBNull.Value Then
                        If dr.Item("Column2") = googleCalendarKey Then
                            dr.Item("isEnabled") = MyRowValue
                            ' Updating the bound object keeps the grid's state in step with the
                            ' data set, so the next LoadingRow shows the same tick that was saved.
                            CType(GridEX_Google.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled = MyRowValue
                        End If
                    End If
                Next
                ' Row states are committed before the data set is written, so it holds no pending
                ' changes.
                oDSCalendarGoogle.Tables("Rules").AcceptChanges()

                ' The schema is written with the data, so LoadCalendarGoogleFromXML reads the file
                ' back with its column types, including isEnabled.
                oDSCalendarGoogle.WriteXml(PreferencesCVP.xmlFileNameCalendarGoogle, System.Data.XmlWriteMode.WriteSchema)

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Google_CellValueChanged : ")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fills the tier and interval drop-downs from the Janus enumerations and selects saved
    ''' preference values, or fixed defaults when a value is empty. The format combos are not filled
    ''' here, so they must already hold items that have a value member. Otherwise SelectedIndex = 0
    ''' throws, and the rest of the setup is skipped and logged.
    ''' </summary>
    Private Sub PopulateDropDownTimeLine()
        Try
            ' Without a timeline control, only the warning label is shown and every drop-down is
            ' left as it was.
            If Timeline1 Is Nothing = True Then
                lblTmelineWarning.Visible = True
                Exit Sub
            End If

            Dim tier As Janus.Windows.TimeLine.TimescaleTiers
            Dim interval As Janus.Windows.TimeLine.TimeLineInterval
            Dim format As Object

            'Reset
            cboTimescaleTiers.Items.Clear()
            cboTopTierInterval.Items.Clear()
            cboMiddleTierInterval.Items.Clear()
            cboBottomTierInterval.Items.Clear()

            cboTimescaleTiers.Items.Add(Janus.Windows.TimeLine.TimescaleTiers.Triple)
            cboTimescaleTiers.Items.Add(Janus.Windows.TimeLine.TimescaleTiers.Single)
            cboTimescaleTiers.Items.Add(Janus.Windows.TimeLine.TimescaleTiers.None)
            ' A saved value is matched against the enumeration name, for example "Single". A value
            ' that matches nothing leaves the combo with no selection after the Clear above.
            If PreferencesCVP.GetValue("Timeline.TimescaleTiers") <> String.Empty Then
                For Each tier In cboTimescaleTiers.Items
                    If tier.ToString = PreferencesCVP.GetValue("Timeline.TimescaleTiers") Then
                        cboTimescaleTiers.SelectedItem = tier
                        Exit For
                    End If
                Next
            Else
                cboTimescaleTiers.SelectedItem = Janus.Windows.TimeLine.TimescaleTiers.None
            End If

            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Hour)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Day)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Week)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Month)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Quarter)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Semester)
            cboTopTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Year)

            If PreferencesCVP.GetValue("Timeline.IntervalSize") <> String.Empty Then
                ' The saved text is converted to Integer. Non-numeric text, or a number outside
                ' the control's range, throws, and every control after this one keeps its previous
                ' value.
                Me.nudSize.Value = CType(PreferencesCVP.GetValue("Timeline.IntervalSize"), Integer)
            Else
                Me.nudSize.Value = 40
            End If

            If PreferencesCVP.GetValue("Timeline.RowHeight") <> String.Empty Then
                Me.nudHeight.Value = CType(PreferencesCVP.GetValue("Timeline.RowHeight"), Integer)
            Else
                Me.nudHeight.Value = 40
            End If

            ' The format and count are restored only when an interval is saved. Without an
            ' interval, all three fall back to the defaults, even if a format or count was stored.
            If PreferencesCVP.GetValue("Timeline.TopTier.Interval") <> String.Empty Then
                For Each interval In cboTopTierInterval.Items
                    If interval.ToString = PreferencesCVP.GetValue("Timeline.TopTier.Interval") Then
                        cboTopTierInterval.SelectedItem = interval
                        Exit For
                    End If
                Next
                For Each format In cboTopTierFormat.Items
                    If format.value = PreferencesCVP.GetValue("Timeline.TopTier.CustomFormat") Then
                        cboTopTierFormat.SelectedItem = format
                        Exit For
                    End If
                Next
                If PreferencesCVP.GetValue("Timeline.TopTier.Count") <> String.Empty Then
                    ' The saved count string is converted to the control's numeric value on
                    ' assignment, so it must be numeric and within the control's range.
                    nudTopTierCount.Value = PreferencesCVP.GetValue("Timeline.TopTier.Count")
                End If
            Else
                ' Default top tier is one Semester with the first format. The middle tier below
                ' defaults to Quarter and the bottom tier to Month, each with a count of 1.
                cboTopTierInterval.SelectedItem = Janus.Windows.TimeLine.TimeLineInterval.Semester
                cboTopTierFormat.SelectedIndex = 0
                nudTopTierCount.Value = 1
            End If

            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Hour)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Day)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Week)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Month)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Quarter)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Semester)
            cboMiddleTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Year)
            If PreferencesCVP.GetValue("Timeline.MiddleTier.Interval") <> String.Empty Then
                For Each interval In cboMiddleTierInterval.Items
                    If interval.ToString = PreferencesCVP.GetValue("Timeline.MiddleTier.Interval") Then
                        cboMiddleTierInterval.SelectedItem = interval
                        Exit For
                    End If
                Next
                For Each format In cboMiddleTierFormat.Items
                    If format.value = PreferencesCVP.GetValue("Timeline.MiddleTier.CustomFormat") Then
                        cboMiddleTierFormat.SelectedItem = format
                        Exit For
                    End If
                Next
                If PreferencesCVP.GetValue("Timeline.MiddleTier.Count") <> String.Empty Then
                    nudMiddleTierCount.Value = PreferencesCVP.GetValue("Timeline.MiddleTier.Count")
                End If
            Else
                cboMiddleTierInterval.SelectedItem = Janus.Windows.TimeLine.TimeLineInterval.Quarter
                cboMiddleTierFormat.SelectedIndex = 0
                nudMiddleTierCount.Value = 1
            End If

            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Hour)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Day)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Week)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Month)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Quarter)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Semester)
            cboBottomTierInterval.Items.Add(Janus.Windows.TimeLine.TimeLineInterval.Year)
            If PreferencesCVP.GetValue("Timeline.BottomTier.Interval") <> String.Empty Then
                For Each interval In cboBottomTierInterval.Items
                    If interval.ToString = PreferencesCVP.GetValue("Timeline.BottomTier.Interval") Then
                        cboBottomTierInterval.SelectedItem = interval
                        Exit For
                    End If
                Next
                For Each format In cboBottomTierFormat.Items
                    If format.value = PreferencesCVP.GetValue("Timeline.BottomTier.CustomFormat") Then
                        cboBottomTierFormat.SelectedItem = format
                        Exit For
                    End If
                Next
                If PreferencesCVP.GetValue("Timeline.BottomTier.Count") <> String.Empty Then
                    nudBottomTierCount.Value = PreferencesCVP.GetValue("Timeline.BottomTier.Count")
                End If
            Else
                cboBottomTierInterval.SelectedItem = Janus.Windows.TimeLine.TimeLineInterval.Month
                cboBottomTierFormat.SelectedIndex = 0
                nudBottomTierCount.Value = 1
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateDropDownTimeLine ")
        End Try
    End Sub
    ''' <summary>
    ''' The stored flag is the inverse of the check box: ticking it saves "FALSE" for
    ''' Calendar.ColumnGroupingFieldWarning and clearing it saves "TRUE".
    ''' </summary>
    Private Sub UiChkDisplayWarning_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is read late-bound, so it must be a control that exposes a Checked property.
        If sender.checked Then
            PreferencesCVP.SetValue("Calendar.ColumnGroupingFieldWarning", "FALSE")
        Else
            PreferencesCVP.SetValue("Calendar.ColumnGroupingFieldWarning", "TRUE")
        End If
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Every font button here follows one pattern: the dialog opens on the current backing field,
    ''' and only OK assigns the chosen font through the matching property, so Cancel changes
    ''' nothing.
    ''' </summary>
    Private Sub btnPrintDayFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintDayFont.Click
        Try

            Me.fontDialog1.Font = Me._PrintDayFont
            If Me.fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.PrintDayFont = Me.fontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnPrintDayFont_Click")
        End Try
    End Sub

    Private Sub btnPrintWeekFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintWeekFont.Click
        Try

            Me.fontDialog1.Font = Me._PrintWeekFont
            If Me.fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.PrintWeekFont = Me.fontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnPrintWeekFont_Click")
        End Try
    End Sub

    Private Sub btnPrintMonthFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintMonthFont.Click
        Try

            Me.fontDialog1.Font = Me._PrintMonthFont
            If Me.fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.PrintMonthFont = Me.fontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnPrintMonthFont_Click")
        End Try
    End Sub

    Private Sub btnHeading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeading.Click
        Try

            Me.fontDialog1.Font = Me._PrintDateHeadingFont
            If Me.fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.PrintDateHeadingFont = Me.fontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnHeading_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Header and footer fonts use the same pattern as the day, week and month print fonts.
    ''' </summary>
    Private Sub btnHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.fontDialog1.Font = Me._PrintHeaderFont
            If Me.fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.PrintHeaderFont = Me.fontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnHeaderFont_Click")
        End Try
    End Sub
    Private Sub btnFooterFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.fontDialog1.Font = Me._PrintFooterFont
            If Me.fontDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.PrintFooterFont = Me.fontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnFooterFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the colour label itself or its button opens the same dialog. The label's BackColor
    ''' is where the chosen accepted colour is held.
    ''' </summary>
    Private Sub btnAcceptedColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBkgAcceptedColor.Click, btnAcceptedColor.Click
        Me.cldStyle.Color = Me.lblBkgAcceptedColor.BackColor
        If Me.cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.lblBkgAcceptedColor.BackColor = Me.cldStyle.Color
        End If
    End Sub

    ''' <summary>
    ''' Tentative appointments use the same scheme as accepted ones, with lblBkgTentativeColor
    ''' holding the chosen colour.
    ''' </summary>
    Private Sub btnTentativeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBkgTentativeColor.Click, btnTentativeColor.Click
        Me.cldStyle.Color = Me.lblBkgTentativeColor.BackColor
        If Me.cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.lblBkgTentativeColor.BackColor = Me.cldStyle.Color
        End If
    End Sub

    Private Sub uitbarAppointmentHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarAppointmentHeight.ValueChanged
        ' A slider value of 25 shows as "25 Pixels".
        Me.lblAppointmentHeight.Text = Me.uitbarAppointmentHeight.Value.ToString & " Pixels"
    End Sub

    Private Sub uitbarNumberOfWeeks_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uitbarNumberOfWeeks.ValueChanged
        ' A slider value of 4 shows as "4 weeks".
        Me.lblNumberOfWeeks.Text = Me.uitbarNumberOfWeeks.Value.ToString & " weeks"
    End Sub

    Private Sub uiBtnACTResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnACTResources.Click
        ' Opens the host application's resource manager with an empty string as the argument.
        Me.HostApplication.UIActivityManager.ManageResources("")
    End Sub

    ''' <summary>
    ''' After the resource set dialog closes, the resources are reloaded and the order list is
    ''' rebuilt, so the names changed in the dialog appear when grouping by resource.
    ''' </summary>
    Private Sub uibtnManagerResources_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnManagerResources.Click

        Try
            Dim frmResourceSet As New Gallanex.Common.Views.frmResourceSets(Me.HostApplication, Me.HostFramework, Me.PreferencesCVP)
            frmResourceSet.ShowDialog()
            frmResourceSet.Dispose()

            'Below will call the resources
            If PreferencesCVP.GetValue("ResourceSet.Switch") = "TRUE" Then
                'User is using Resource Sets

                Me.odsResouces = Activities.LoadCalendarResourcesSetsFromXML(PreferencesCVP.xmlFileNameCalendarResourcesSets, PreferencesCVP.PreferenceFolderShared)
            Else
                'Where users are not using Resource Sets
                Me.odsResouces = Activities.LoadCalendarResourcesFromXML(Me.HostFramework, PreferencesCVP.xmlFileNameCalendarResources)
            End If

            LoadListBoxOrder()

        Catch ex As Exception
            LogError.Write(ex, "uibtnManagerResources_Click")
        End Try
    End Sub

    ''' <summary>
    ''' LoadListBoxOrder reads Calendar.OnlyActiveUsers again on each call, so rebuilding the list
    ''' applies the current filter in user grouping mode.
    ''' </summary>
    Private Sub uiChkOnlyActiveUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadListBoxOrder()
    End Sub

#End Region

#Region "TimeLine"

#End Region

End Class
