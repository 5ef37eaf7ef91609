' Drives the context menus of a generic grid view. A mouse-down handler hit-tests the grid and
' chooses a menu from the clicked area, the view mode and the host table. On a non-right click
' over an activity's cleared-state cell it clears or un-clears that activity instead. Popup
' handlers rebuild the report, notification and alert submenus from data tables each time they
' open, and set image index 57 (checked) or -1 on toggle items from panel, preference and grid
' state. SetMenuConditions runs before each row menu is shown, and the handlers that do work log
' exceptions under their own name instead of raising them.
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Act.Framework.Activities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports DevExpress.XtraBars
Imports Janus.Windows.UI.Dock
Imports DevExpress.XtraEditors.Repository

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Context Mouse Events"
    ''' <summary>
    ''' Handles a press on the grid in two independent steps. Any button pressed on a column button,
    ''' column header or filter row opens the group-by box, but only while no grouping exists. A
    ''' right press then picks and shows a popup menu. Any other button can toggle an activity's
    ''' cleared state.
    ''' </summary>
    Private Sub GridEX1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' HitTest is called once per comparison; the three calls use the same point, so they
            ' agree.
            If Me.usrGridExGeneric.GridEX.HitTest(e.X, e.Y) = GridArea.ColumnButton Or _
                Me.usrGridExGeneric.GridEX.HitTest(e.X, e.Y) = GridArea.ColumnHeader Or _
                Me.usrGridExGeneric.GridEX.HitTest(e.X, e.Y) = GridArea.FilterRow Then
                If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                    OpenGroupBy()
                End If
            End If
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' The tab page's ContextMenu is cleared before any of this control's popups is
                ' shown.
                Dim tp As TabPage = GetParentTabPage(Me.Parent)
                If tp IsNot Nothing Then tp.ContextMenu = Nothing
                ' Right clicks on a column header, the filter row or a group area deliberately
                ' show no menu.
                Select Case Me.usrGridExGeneric.GridEX.HitTest(e.X, e.Y)
                    Case GridArea.ColumnHeader

                    Case GridArea.Column
                        ' The column is kept in CurrentGridEXColumn, because
                        ' PopupMenuColumns_Popup and the column menu items read it after this
                        ' handler returns.
                        CurrentGridEXColumn = Me.usrGridExGeneric.GridEX.ColumnFromPoint(e.X, e.Y)
                        ' Position is zero-based, so frozen columns cover positions 0 to
                        ' FrozenColumns-1. With FrozenColumns = 3, a column at position 2 gives 3
                        ' >= 3 and offers "UnFreeze Columns", while position 3 gives 3 >= 4 and
                        ' offers "Freeze Column".
                        If Me.usrGridExGeneric.GridEX.FrozenColumns >= CurrentGridEXColumn.Position + 1 Then
                            bbColumnFreeze.Caption = "UnFreeze Columns"
                        Else
                            bbColumnFreeze.Caption = "Freeze Column"
                        End If
                        PopupMenuColumns.ShowPopup(MousePosition)
                    Case GridArea.FilterRow


                    Case GridArea.Group


                    Case Else
                        ' Picklist mode always uses the picklist menu whatever the table;
                        ' otherwise the host table picks the menu. Every branch calls
                        ' SetMenuConditions(True) before ShowPopup, so item visibility matches the
                        ' grid at the moment the menu opens.
                        Select Case EntityViewMode
                            Case EntityViewMode.Picklist
                                SetMenuConditions(True)
                                PopupMenuPicklist.ShowPopup(MousePosition)
                            Case Else
                                Select Case HostTableName
                                    Case ACTData.ACTTableName.Contacts
                                        SetMenuConditions(True)
                                        PopupMenuACTContacts.ShowPopup(MousePosition)
                                    Case ACTData.ACTTableName.Company
                                        SetMenuConditions(True)
                                        PopupMenuACTCompanies.ShowPopup(MousePosition)
                                    Case ACTData.ACTTableName.Groups
                                        SetMenuConditions(True)
                                        PopupMenuACTGroups.ShowPopup(MousePosition)
                                    Case ACTData.ACTTableName.Opportunities
                                        SetMenuConditions(True)
                                        PopupMenuACTOpportunities.ShowPopup(MousePosition)
                                    Case ACTData.ACTTableName.Activities
                                        SetMenuConditions(True)
                                        PopupMenuACTActivity.ShowPopup(MousePosition)

                                    Case Else
                                        SetMenuConditions(True)
                                        PopupMenuGeneric.ShowPopup(MousePosition)
                                End Select
                        End Select
                End Select
                ' Only in GenericForm mode, and only when the parent form's ToString starts with
                ' "ACT.UI." ignoring case, the control is disabled, pending messages are pumped,
                ' and the control is re-enabled.
                If EntityViewMode = EntityViewMode.GenericForm Then
                    If Me.ParentForm IsNot Nothing Then
                        If Me.ParentForm.ToString.ToUpper.StartsWith("ACT.UI.") Then
                            Me.Enabled = False : Application.DoEvents() : Me.Enabled = True
                        End If
                    End If
                End If
            Else
                ' The non-right-button branch acts only when the host table is Activities, and it
                ' skips the case where the grid's Row is -2.
                If HostTableName = ACTData.ACTTableName.Activities Then
                    If Not (Me.usrGridExGeneric.GridEX.Row = -2) Then
                        If Me.usrGridExGeneric.GridEX.HitTest(e.X, e.Y) = GridArea.Cell Then
                            Dim c As GridEXColumn = Me.usrGridExGeneric.GridEX.ColumnFromPoint(e.X, e.Y)
                            ' DataMember is upper-cased before the comparison, so any casing of
                            ' the cleared-state column name matches.
                            If c.DataMember.ToUpper = "ACTIVITY ISCLEARED" Then
                                Dim myActivity As Activity = Me.GetActivity(Me.usrGridExGeneric.GridEX.GetRow())
                                ' A cleared activity is offered for un-clearing, and the list
                                ' refreshes only on a Yes answer.
                                If myActivity.IsCleared Then
                                    If Activities.UnClearActivity(Me.HostApplication, myActivity) = System.Windows.Forms.DialogResult.Yes Then RefreshList()
                                Else
                                    ' The edit style comes from the activity type's entry in
                                    ' odsTypesEditForms. Clear and Next lists then force
                                    ' UseDefault, and Ctrl+Alt held down forces AskUser last, so
                                    ' it wins over both.
                                    Dim es As Activities.EditStyle = Activities.GetEditStyle(Me.odsTypesEditForms, myActivity.Type.Name)
                                    If EntityViewMode = EntityViewMode.ClearList Or EntityViewMode = EntityViewMode.NextList Then
                                        es = Activities.EditStyle.UseDefault
                                    End If
                                    If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                                        es = Activities.EditStyle.AskUser
                                    End If
                                    Dim AllowShadowDestroy As Boolean = False
                                    ' The list refreshes only when clearing returns OK.
                                    If Activities.ClearActivity(Me.HostApplication, Me.HostFramework, myActivity, Nothing, es) = DialogResult.OK Then RefreshList()


                                End If

                            End If

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX1_MouseDown")
        End Try
    End Sub

    ''' <summary>
    ''' Walks up the parent chain recursively and returns the first TabPage found, starting with the
    ''' control passed in. For a Panel inside a TabPage, the Panel fails the cast, the call recurses
    ''' with the TabPage, and that page is returned. The result is Nothing when the chain ends
    ''' without a TabPage or when the argument is Nothing.
    ''' </summary>
    Public Shared Function GetParentTabPage(ByVal parent As Control) As TabPage
        Dim tab = TryCast(parent, TabPage)
        If tab IsNot Nothing Then
            Return tab
        End If
        If parent IsNot Nothing Then
            Return GetParentTabPage(parent.Parent)
        End If
        Return Nothing
    End Function
    Private Sub GridEX1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

#End Region
    ''' <summary>
    ''' Rebuilds the reports submenu on every open. Create and Edit always take indexes 0 and 1,
    ''' followed by each report row whose Category is exactly "Run Report " (including the trailing
    ''' space) and whose Table matches EntityName, ignoring case.
    ''' </summary>
    Private Sub bbReportsSubItems_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbReportsSubItems.Popup
        Try
            ' When the properties file is missing, the method exits before clearing, so the links
            ' from the previous open stay as they were.
            If Not IO.File.Exists(ReportPath() & "\Extended Reports Properties.xml") Then Exit Sub

            Me.bbReportsSubItems.ItemLinks.Clear()
            bbReportsSubItems.ItemLinks.Add(bbReportsCreate) : bbReportsSubItems.ItemLinks.Add(bbReportsEdit)
            Dim dt As DataTable = ReportGetReportTable()
            Dim dv As DataView = dt.DefaultView
            ' Rows are read from dv.ToTable because only that copy follows the ReportName sort;
            ' dt.Rows would keep the original order.
            dv.Sort = "ReportName ASC"
            Dim i As Integer = 0
            For Each dr As DataRow In dv.ToTable.Rows
                If dr("Category") = "Run Report " Then
                    If dr("Table").ToString.ToUpper = Me.EntityName.ToUpper Then
                        bbReport = New BarButtonItem
                        bbReport.Caption = dr("ReportName")
                        ' The Tag holds the report file path built from ReportPath, the report
                        ' name and ".REPX".
                        bbReport.Tag = ReportPath() + dr("ReportName") + ".REPX"
                        ' Both sides are upper-cased, so the match ignores case. For a report
                        ' named "Sales" and a ReportUniqueName of "sales.repx", both sides end in
                        ' "SALES.REPX", and the item is marked as the current list's report.
                        If (ReportPath().ToUpper + dr("ReportName").ToUpper + ".REPX") = (ReportPath().ToUpper & ReportUniqueName().ToUpper) Then
                            bbReport.ImageIndex = 57 : bbReport.Caption = dr("ReportName")
                        End If
                        ' Every generated report item gets the same Name, so its Tag is the only
                        ' thing that tells them apart.
                        bbReport.Name = "EDIT:REPORT"
                        bbReportsSubItems.ItemLinks.Add(bbReport)
                        ' The first matching report lands at index 2, right after the two fixed
                        ' items, so a group separator is drawn before the report list.
                        If i = 0 Then
                            bbReportsSubItems.ItemLinks(2).BeginGroup = True
                        End If
                        i = i + 1
                    End If
                End If
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbReportsSubItems_Popup")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the notifications submenu on every open, with no file check. The fixed captions and
    ''' the Enabled state are reset each time.
    ''' </summary>
    Private Sub bbNotificationSubItems_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbNotificationSubItems.Popup
        Try
            Me.bbNotificationSubItems.ItemLinks.Clear()
            bbNotificationCreate.Caption = "Create E-mail Notifications..." : bbNotificationEdit.Caption = "Manage E-mail Notifications..."
            bbNotificationSubItems.ItemLinks.Add(bbNotificationCreate) : bbNotificationSubItems.ItemLinks.Add(bbNotificationEdit)
            Me.bbNotificationSubItems.Enabled = True
            ' The notification dataset is reloaded on each open and kept in dsNotificationTable.
            dsNotificationTable = Preferences.GetNotificationDataSet("")
            Dim dv As DataView = (dsNotificationTable.Tables(0).DefaultView)
            dv.Sort = "Action_Name ASC"
            Dim i As Integer = 0
            For Each dr As DataRow In dv.ToTable.Rows
                ' Rows are filtered by table name ignoring case, and the Tag holds the row's ID
                ' rather than a path.
                If dr("Table").ToUpper = EntityName.ToUpper Then
                    bbNotification = New BarButtonItem
                    bbNotification.Caption = dr("Action_Name") : bbNotification.Tag = dr("ID")
                    ' The current list's notification is found by comparing the caption with the
                    ' file name of ReportUniqueName without its extension, and that item gets the
                    ' check image and a suffix.
                    If bbNotification.Caption = Computer.JustFileNameNoExt(ReportUniqueName()) Then
                        bbNotification.ImageIndex = 57 : bbNotification.Caption += " (For the current list)"
                    End If
                    bbNotification.Name = "EDIT:NOTIFICATION" : bbNotificationSubItems.ItemLinks.Add(bbNotification)
                    ' As in the reports menu, the first added item sits at index 2 and starts a
                    ' group.
                    If i = 0 Then bbNotificationSubItems.ItemLinks(2).BeginGroup = True
                    i = i + 1
                End If
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbNotificationSubItems_Popup")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the alerts submenu the same way as the reports submenu, but from AlertGetReportTable
    ''' with the "ACT Alert " category (trailing space included). A matching current-list alert also
    ''' gets a caption suffix.
    ''' </summary>
    Private Sub bbAlertSubItems_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbAlertSubItems.Popup
        Try
            ' The same properties-file check as the reports menu; when it fails, the previous
            ' links are left in place.
            If Not IO.File.Exists(ReportPath() & "\Extended Reports Properties.xml") Then Exit Sub

            bbAlertCreate.Caption = "Create Users Alert..." : bbAlertEdit.Caption = "Manage Users Alerts..."
            Me.bbAlertSubItems.ItemLinks.Clear()
            bbAlertSubItems.ItemLinks.Add(bbAlertCreate) : bbAlertSubItems.ItemLinks.Add(bbAlertEdit)
            Dim dt As DataTable = AlertGetReportTable()
            Dim dv As DataView = dt.DefaultView
            dv.Sort = "ReportName ASC"

            Dim i As Integer = 0
            For Each dr As DataRow In dv.ToTable.Rows
                If dr("Category") = "ACT Alert " Then
                    If dr("Table").ToString.ToUpper = Me.EntityName.ToUpper Then
                        bbAlertReport = New BarButtonItem
                        bbAlertReport.Caption = dr("ReportName")
                        ' The Tag uses the same path format as the report items, so both match
                        ' against ReportUniqueName in the same way.
                        bbAlertReport.Tag = ReportPath() + dr("ReportName") + ".REPX"
                        If (ReportPath().ToUpper + dr("ReportName").ToUpper + ".REPX") = (ReportPath().ToUpper & ReportUniqueName().ToUpper) Then
                            bbAlertReport.ImageIndex = 57 : bbAlertReport.Caption = dr("ReportName") + " (For the current list)"
                        End If
                        bbAlertReport.Name = "EDIT:ALERT"
                        bbAlertSubItems.ItemLinks.Add(bbAlertReport)
                        If i = 0 Then bbAlertSubItems.ItemLinks(2).BeginGroup = True
                        i = i + 1
                    End If
                End If
            Next
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbAlertSubItems_Popup")
        End Try
    End Sub

    ''' <summary>
    ''' Each panel item shows the check image while its panel is docked (AutoHide off). The query
    ''' panel drives the Lookups item, and the two custom panels drive the two PickList items.
    ''' </summary>
    Private Sub bbPanels_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbPanels.Popup
        Try
            If uiPanelDates.AutoHide Then
                bbPanelDateRange.ImageIndex = -1
            Else
                bbPanelDateRange.ImageIndex = 57
            End If
            If uiPanelUsers.AutoHide Then
                bbPanelUsers.ImageIndex = -1
            Else
                bbPanelUsers.ImageIndex = 57
            End If
            If uiPanelCustom1.AutoHide Then
                bbPanelPickList1.ImageIndex = -1
            Else
                bbPanelPickList1.ImageIndex = 57
            End If
            If uiPanelCustom2.AutoHide Then
                bbPanelPickList2.ImageIndex = -1
            Else
                bbPanelPickList2.ImageIndex = 57
            End If
            If uiPanelQuery.AutoHide Then
                bbPanelLookups.ImageIndex = -1
            Else
                bbPanelLookups.ImageIndex = 57
            End If
            If uiPanelColorRules.AutoHide Then
                bbPanelColorRules.ImageIndex = -1
            Else
                bbPanelColorRules.ImageIndex = 57
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbPanels_Popup")
        End Try
    End Sub
    ''' <summary>
    ''' Preference keys are built as view mode, tab mode and a suffix, joined by dots; for a
    ''' GenericForm view with tab mode T the private flag reads "GenericForm.T.Show.Private". A flag
    ''' is checked only when the stored value is exactly "TRUE".
    ''' </summary>
    Private Sub bbOptionsRight_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbOptionsRight.Popup
        Try
            Me.bbOptionsStickyFilters.Visibility = BarItemVisibility.Never
            ' The Show.Private and Show.Completed flags come from Preferences, while the chart,
            ' pivot and resize flags come from PreferencesEntity.
            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                bbOptionsShowPrivate.ImageIndex = 57
            Else
                bbOptionsShowPrivate.ImageIndex = -1
            End If
            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
                bbOptionsShowCompleted.ImageIndex = 57
            Else
                bbOptionsShowCompleted.ImageIndex = -1
            End If

            If Me.usrGridExGeneric.GridEX.AllowEdit = InheritableBoolean.True Then
                bbHeaderEditMode.ImageIndex = 57
            Else
                bbHeaderEditMode.ImageIndex = -1
            End If
            ' The details item is checked when the splitter shows contents only.
            If SplitContainerGetViewMode() = SplitterMode.ContentsOnly Then
                bbShowDetailsPanel.ImageIndex = 57
            Else
                bbShowDetailsPanel.ImageIndex = -1
            End If
            ' This test is inverted: only an explicit "FALSE" unchecks resizing, so an empty or
            ' missing value leaves it checked.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".GridExFont.AllowResizing") = "FALSE" Then
                bbAllowResize.ImageIndex = -1
            Else
                bbAllowResize.ImageIndex = 57
            End If
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible") = "TRUE" Then
                bbHeaderChart.ImageIndex = 57
            Else
                bbHeaderChart.ImageIndex = -1
            End If
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible") = "TRUE" Then
                bbHeaderPivot.ImageIndex = 57
            Else
                bbHeaderPivot.ImageIndex = -1
            End If
            If Me.uiPanelFilter.Visible = True Then
                bbHeaderFilter.ImageIndex = 57
            Else
                bbHeaderFilter.ImageIndex = -1
            End If
            If Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.None Then
                bbHeaderFilterRow.ImageIndex = -1
            Else
                bbHeaderFilterRow.ImageIndex = 57
            End If
            If Me.uiPanelTagMode.Visible = True Then
                bbHeaderTagMode.ImageIndex = 57
            Else
                bbHeaderTagMode.ImageIndex = -1
            End If
            If Me.usrGridExGeneric.uiPanelFindVisibleMode = True Then
                bbHeaderFind.ImageIndex = 57
            Else
                bbHeaderFind.ImageIndex = -1
            End If
            If Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True Then
                bbHeaderGroupby.ImageIndex = 57
            Else
                bbHeaderGroupby.ImageIndex = -1
            End If
            ' The A-Z panel and Find items are hidden even though Find's image was set above, and
            ' the captions are reassigned on every open.
            Me.bbHeaderAZPanel.Visibility = BarItemVisibility.Never : Me.bbHeaderFind.Visibility = BarItemVisibility.Never
            Me.bbHeaderFilter.Caption = "Lookup Advanced" : Me.bbHeaderFilterRow.Caption = "Lookup Row" : Me.bbHeaderTagMode.Caption = "Tag Mode"
            Me.bbHeaderGroupby.Caption = "Grouping" : Me.bbHeaderPivot.Caption = "Show Pivot" : Me.bbHeaderChart.Caption = "Show Chart"
            Me.bbOptionsColumns.Caption = "Customize Columns..."
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbOptionsRight2_Popup")
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same chart, pivot, filter, filter-row, tag-mode, find and group-by checks as the
    ''' options menu, but changes no captions and hides only the A-Z item.
    ''' </summary>
    Private Sub bbHeaders_Popup(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible") = "TRUE" Then
                bbHeaderChart.ImageIndex = 57
            Else
                bbHeaderChart.ImageIndex = -1
            End If
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible") = "TRUE" Then
                bbHeaderPivot.ImageIndex = 57
            Else
                bbHeaderPivot.ImageIndex = -1
            End If
            If Me.uiPanelFilter.Visible = True Then
                bbHeaderFilter.ImageIndex = 57
            Else
                bbHeaderFilter.ImageIndex = -1
            End If
            Me.bbHeaderAZPanel.Visibility = BarItemVisibility.Never
            If Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.None Then
                bbHeaderFilterRow.ImageIndex = -1
            Else
                bbHeaderFilterRow.ImageIndex = 57
            End If
            If Me.uiPanelTagMode.Visible = True Then
                bbHeaderTagMode.ImageIndex = 57
            Else
                bbHeaderTagMode.ImageIndex = -1
            End If
            If Me.usrGridExGeneric.uiPanelFindVisibleMode = True Then
                bbHeaderFind.ImageIndex = 57
            Else
                bbHeaderFind.ImageIndex = -1
            End If
            If Me.usrGridExGeneric.GridEX.GroupByBoxVisible = True Then
                bbHeaderGroupby.ImageIndex = 57
            Else
                bbHeaderGroupby.ImageIndex = -1
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "bbHeaders_Popup")
        End Try
    End Sub
    ''' <summary>
    ''' Relies on CurrentGridEXColumn set by the right-click handler. IndexOf returns -1 when that
    ''' column's key is not among the root table's groups, so the item offers grouping; otherwise it
    ''' offers ungrouping.
    ''' </summary>
    Private Sub PopupMenuColumns_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles PopupMenuColumns.Popup
        Try
            If Me.usrGridExGeneric.GridEX.RootTable.Groups.IndexOf(CurrentGridEXColumn.Key) = -1 Then
                Me.bbGroupby.Caption = "Group By This Column"
            Else
                Me.bbGroupby.Caption = "Ungroup By This Column"
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopupMenuColumns_Popup")
        End Try
    End Sub
    ''' <summary>
    ''' Called with True just before a row menu is shown.
    ''' </summary>
    Friend Sub SetMenuConditions(ByVal ShowingPopup As Boolean)
        Try

            ' The four collapse and expand items are shown only while at least one grouping
            ' exists.
            Me.bbCollapseAll.Visibility = IIf(Me.usrGridExGeneric.GridEX.RootTable.Groups.Count > 0, BarItemVisibility.Always, BarItemVisibility.Never)
            Me.bbExpandAll.Visibility = IIf(Me.usrGridExGeneric.GridEX.RootTable.Groups.Count > 0, BarItemVisibility.Always, BarItemVisibility.Never)
            Me.bbCollaspe.Visibility = IIf(Me.usrGridExGeneric.GridEX.RootTable.Groups.Count > 0, BarItemVisibility.Always, BarItemVisibility.Never)
            Me.bbExpand.Visibility = IIf(Me.usrGridExGeneric.GridEX.RootTable.Groups.Count > 0, BarItemVisibility.Always, BarItemVisibility.Never)
            ' The scrolling item is checked when the grid does not auto-resize its columns.
            Me.bbAllowScrolling.ImageIndex = IIf(Me.usrGridExGeneric.GridEX.ColumnAutoResize = True, -1, 57)

            ' Contacts, Opportunities, Companies and Groups get the add-activity conditions.
            ' Activities also get the task-list conditions. Notes, History and Entity_Primary
            ' share the note/history conditions. Any other table falls through to the generic
            ' conditions, which receive ShowingPopup.
            Select Case HostTableName
                Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.Opportunities, ACTData.ACTTableName.Company, ACTData.ACTTableName.Groups
                    SetMenuConditionsAddActivities()
                Case ACTData.ACTTableName.Activities
                    SetMenuConditionsAddActivities() : SetMenuConditionsTaskList()
                Case ACTData.ACTTableName.Notes, ACTData.ACTTableName.History
                    SetMenuConditionsNoteHistory()

                Case ACTData.ACTTableName.Entity_Primary
                    SetMenuConditionsNoteHistory()
                Case Else
                    SetMenuConditionsGeneric(ShowingPopup)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditions")
        End Try
    End Sub
End Class
