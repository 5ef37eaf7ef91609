' Sets the enabled state, visibility and captions of the control's DevExpress bar items for three
' list modes (note history, adding activities, task list), and handles the menu commands that
' schedule activities. Each SetMenuConditions method exits early when the host framework is not
' logged on. Each then shows the expand and collapse items only when the grid's root table is
' grouped, and finishes by calling UpdateNavigationBar. SetMenuConditionsAddActivities rebuilds
' the Schedule submenu from the framework's activity types. The two private click handlers hide
' the generic popup, create the activities, then refresh the list, logging any exception through
' LogError.
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.Documentation
Imports Gallanex.Common.UI
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.CalendarDelegates
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports Act.Shared.Library
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Janus.Data
Imports Gallanex.Common.GridEx

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' In note history mode, edit, clear and reassign are enabled whatever row is selected. Parent,
    ''' duplicate, mark and attach commands are hidden, and Map It appears only while the bar is
    ''' being customized.
    ''' </summary>
    Friend Sub SetMenuConditionsNoteHistory()
        Try
            If Not HostFramework.IsLoggedOn Then Exit Sub

            bbEdit.Enabled = True
            bbClear.Enabled = True
            bbReassign.Enabled = True

            bbMapIt.Visibility = BarItemVisibility.OnlyInCustomizing

            bbOpenParent.Visibility = BarItemVisibility.Never

            bbDuplicateWithOptions.Visibility = BarItemVisibility.Never
            bbDuplicate.Visibility = BarItemVisibility.Never
            bbMarkSelected.Visibility = BarItemVisibility.Never


            bbAttachTo.Visibility = BarItemVisibility.Never
            bbChangeValues.Visibility = BarItemVisibility.Always
            bbImportExcel.Enabled = False

            ' A root table with zero groups means the grid is ungrouped, so the expand and
            ' collapse commands would have nothing to act on and are hidden.
            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                bbExpandAll.Visibility = BarItemVisibility.Never
                bbCollapseAll.Visibility = BarItemVisibility.Never
                bbCollaspe.Visibility = BarItemVisibility.Never
                bbExpand.Visibility = BarItemVisibility.Never
            Else
                bbExpandAll.Visibility = BarItemVisibility.Always
                bbCollapseAll.Visibility = BarItemVisibility.Always
                bbCollaspe.Visibility = BarItemVisibility.Always
                bbExpand.Visibility = BarItemVisibility.Always
            End If

            UpdateNavigationBar()


        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditionsActivity")
        End Try

    End Sub

    ''' <summary>
    ''' The login check sits outside the Try, so a logged-off call returns before anything is
    ''' logged.
    ''' </summary>
    Friend Sub SetMenuConditionsAddActivities()
        If Not HostFramework.IsLoggedOn Then Exit Sub
        Try

            ' Clearing the links first lets this method run repeatedly without duplicating menu
            ' entries. The fixed entries, series then multiple then smart tasks, always come
            ' before the activity types.
            bbSchedule.ItemLinks.Clear()
            bbSchedule.ItemLinks.Add(bbScheduleSeries)
            bbScheduleSeries.Caption = "Activity Series"

            ' The bbScheduleCustom field is replaced for every item built here, so afterwards it
            ' refers to the last activity type's item.
            bbScheduleCustom = New BarButtonItem
            bbScheduleCustom.Caption = "Multiple Activities"
            ' The Name "Activity:MULTIPLE" sets this entry apart from the type entries, whose Name
            ' is "Activity:" followed by the type GUID.
            bbScheduleCustom.Tag = "Activity:MULTIPLE"
            bbScheduleCustom.Name = "Activity:MULTIPLE"
            bbSchedule.ItemLinks.Add(bbScheduleCustom)

            bbSchedule.ItemLinks.Add(bbScheduleSmartTasks)


            Dim aryRet() As ActivityType
            aryRet = HostFramework.Activities.GetActivityTypes(False)

            Dim blnItemAddSeparator As Boolean = False
            Dim intRowCount As Integer = 0

            Dim itm As ActivityType
            For Each itm In aryRet
                bbScheduleCustom = New BarButtonItem
                bbScheduleCustom.Caption = itm.Name
                bbScheduleCustom.Tag = itm.Name
                bbScheduleCustom.Name = "Activity:" & itm.ActivityTypeGuid.ToString
                ' The GUID string is the Tag the item keeps, and it doubles as the key of the
                ' type's image in imgMenu_v17.
                bbScheduleCustom.Tag = itm.ActivityTypeGuid.ToString
                ' The image list keeps entries from earlier calls, so the key is checked to avoid
                ' adding the same key twice when the menu is rebuilt.
                If Not Me.imgMenu_v17.Images.ContainsKey(CStr(bbScheduleCustom.Tag)) Then
                    Me.imgMenu_v17.Images.Add(CStr(bbScheduleCustom.Tag), New Bitmap(itm.Image))
                End If
                bbSchedule.ItemLinks.Add(bbScheduleCustom)
                ' Only the first type link begins a group, which puts a separator between the
                ' fixed entries and the activity types.
                If intRowCount = 0 Then
                    bbSchedule.ItemLinks.Item(bbSchedule.ItemLinks.Count - 1).BeginGroup = True
                End If
                intRowCount += 1

                ' Only the first custom type starts a further group. For types Call, Meeting,
                ' CustomA, CustomB, separators fall before Call and before CustomA. If the first
                ' type is custom, both rules mark the same link, giving one separator.
                If Not blnItemAddSeparator And itm.IsCustom Then
                    blnItemAddSeparator = True
                    bbSchedule.ItemLinks.Item(bbSchedule.ItemLinks.Count - 1).BeginGroup = True
                End If
            Next


            ' Only the exact string "TRUE" counts as visible. Any other stored value gives the
            ' "Show Toolbar" caption.
            If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then
                bbViewToolbar.Caption = "Hide Toolbar"
            Else
                bbViewToolbar.Caption = "Show Toolbar"
            End If

            If uiPanelTagMode.Visible Then
                bbHeaderTagMode.ImageIndex = 57 'tag_red_plus.png
            Else
                bbHeaderTagMode.ImageIndex = 0
            End If



            ' A Row of -1 means no current row, so the row-level commands are disabled.
            If Me.usrGridExGeneric.GridEX.Row > -1 Then
                bbEdit.Enabled = True
                bbDuplicate.Enabled = True
                bbDuplicateWithOptions.Enabled = True
                bbDelete.Enabled = True
            Else
                bbEdit.Enabled = False
                bbDuplicate.Enabled = False
                bbDuplicateWithOptions.Enabled = False
                bbDelete.Enabled = False
            End If

            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                bbExpandAll.Visibility = BarItemVisibility.Never
                bbCollapseAll.Visibility = BarItemVisibility.Never
                bbCollaspe.Visibility = BarItemVisibility.Never
                bbExpand.Visibility = BarItemVisibility.Never
            Else
                bbExpandAll.Visibility = BarItemVisibility.Always
                bbCollapseAll.Visibility = BarItemVisibility.Always
                bbCollaspe.Visibility = BarItemVisibility.Always
                bbExpand.Visibility = BarItemVisibility.Always
            End If

            UpdateNavigationBar()

        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditionsACT")
        End Try

    End Sub

    ''' <summary>
    ''' In task list mode the row commands are enabled up front. The record check below only
    ''' re-enables them and adds the parent items, so without a record row the parent items keep
    ''' whatever visibility they had before.
    ''' </summary>
    Friend Sub SetMenuConditionsTaskList()
        Try

            If Not HostFramework.IsLoggedOn Then Exit Sub

            bbEdit.Enabled = True
            bbClear.Enabled = True
            bbChangeValues.Enabled = True
            bbReassign.Enabled = True
            bbAttachToParent.Enabled = True
            bbOpenParent.Enabled = True  'should be an peration


            bbMapIt.Enabled = True

            ' Group header rows and other non-record rows are skipped, since only a record maps to
            ' an activity for the parent lookup.
            If Not Me.usrGridExGeneric.GridEX.GetRow Is Nothing Then
                If Me.usrGridExGeneric.GridEX.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    bbEdit.Enabled = True
                    bbClear.Enabled = True
                    bbChangeValues.Enabled = True
                    bbReassign.Enabled = True
                    ' This inner Try logs failures in the parent lookup under its own tag, so the
                    ' group toggles and navigation update below still run.
                    Try
                        ' The parent commands exist only when a project entity manager is present.
                        ' Their captions use the managed entity's name, for example "Attach To " +
                        ' name + "...".
                        If Not EntityManagerProject Is Nothing Then
                            bbOpenParent.Visibility = BarItemVisibility.Always
                            bbAttachToParent.Visibility = BarItemVisibility.Always
                            bbunAttachToParent.Visibility = BarItemVisibility.Always
                            bbOpenParent.Caption = "Open " + Strings.ProperCase(EntityManagerProject.ManagedEntity.Name)

                            ' Open Parent is enabled only when the activity in the current row is
                            ' attached to a project record. Attach and unattach stay enabled
                            ' either way.
                            If CustomSubEntityRelations.isActivityAttachedToProject(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, Me.GetActivity(Me.usrGridExGeneric.GridEX.GetRow), EntityManagerProject, EntityManagerRelations) Then
                                bbOpenParent.Enabled = True
                            Else
                                bbOpenParent.Enabled = False
                            End If
                            bbAttachToParent.Enabled = True
                            bbAttachToParent.Caption = "Attach To " + Strings.ProperCase(EntityManagerProject.ManagedEntity.Name) + "..."
                            bbunAttachToParent.Enabled = True
                            bbunAttachToParent.Caption = "Unattach from " + Strings.ProperCase(EntityManagerProject.ManagedEntity.Name) + "..."
                        Else
                            bbOpenParent.Visibility = BarItemVisibility.Never
                            bbAttachToParent.Visibility = BarItemVisibility.Never
                            bbunAttachToParent.Visibility = BarItemVisibility.Never
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "mnuOpenParent.Enabled")
                    End Try

                    bbMapIt.Enabled = True
                End If
            End If

            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                bbExpandAll.Visibility = BarItemVisibility.Never
                bbCollapseAll.Visibility = BarItemVisibility.Never
                bbCollaspe.Visibility = BarItemVisibility.Never
                bbExpand.Visibility = BarItemVisibility.Never
            Else
                bbExpandAll.Visibility = BarItemVisibility.Always
                bbCollapseAll.Visibility = BarItemVisibility.Always
                bbCollaspe.Visibility = BarItemVisibility.Always
                bbExpand.Visibility = BarItemVisibility.Always
            End If

            UpdateNavigationBar()


        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditionsActivity")
        End Try

    End Sub

    ''' <summary>
    ''' Now.Date drops the time part, so the series is scheduled from today. Unlike the handlers
    ''' below, this one does not refresh the list afterwards.
    ''' </summary>
    Friend Sub mnuACTScheduleSeries_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACTScheduleSeries.Click
        PopupMenuACTActivity.HidePopup()
        If Not Me.HostApplication Is Nothing Then
            Me.HostApplication.UIActivityManager.ScheduleActivitySeries(Now.Date)
        End If
    End Sub

    Private Sub mnuACT_ScheduleMultiple_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        PopupMenuGeneric.HidePopup()
        Try
            ' The host application handlers are removed while the modal dialog is open, so this
            ' control does not react to host events during it. After they are restored,
            ' RefreshList reloads the list once.
            RemoveHostAppplicationHandlers()
            Dim frm As New frmActivitesMultiple(HostApplication, HostFramework)
            frm.ShowDialog()
            frm.Dispose()
            AddHostAppplicationHandlers()
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "mnuACT_ScheduleMultiple_Click")
        End Try
    End Sub

    Private Sub mnuACT_ScheduleCustom_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        PopupMenuGeneric.HidePopup()
        Try
            Dim grntr As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)
            Dim atyType As ActivityType = Nothing
            Dim eyeEditStyle As Gallanex.Common.Classes.Activities.EditStyle
            ' The sender is late-bound, so TagString is resolved at run time. The type is looked
            ' up from the tag, and type 1 is used when the tag is missing or matches no type.
            If sender.TagString IsNot Nothing Then
                atyType = HostFramework.Activities.GetActivityType(sender.TagString)
            End If
            If atyType Is Nothing Then
                atyType = HostFramework.Activities.GetActivityType(1)
            End If
            ' The edit style is first read for the type's name from odsTypesEditForms. Territory
            ' and company group views then force NEWWAY. Holding Ctrl+Alt forces OLDWAY, and
            ' because that check runs last it overrides both.
            eyeEditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.odsTypesEditForms, atyType.Name)

            If Me.EntityViewMode = EntityViewMode.TerritoryView Or Me.EntityViewMode = EntityViewMode.CompanyGroupView Then
                eyeEditStyle = Gallanex.Common.Classes.Activities.EditStyle.NEWWAY
            End If
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                eyeEditStyle = Gallanex.Common.Classes.Activities.EditStyle.OLDWAY
            End If

            ' Results and selected views dispatch by tab. The company and group tabs hand off to
            ' the host's activity manager with the current company or group, so the computed edit
            ' style is not used there. RolledUpResults schedules nothing, though the list is still
            ' refreshed.
            If Me.EntityViewMode = EntityViewMode.ResultsView Or Me.EntityViewMode = EntityViewMode.SelectedView Then
                Select Case Me.EntityTabMode
                    Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company
                        Me.HostApplication.UIActivityManager.ScheduleNewActivityForCompany(atyType, Me.HostApplication.ApplicationState.CurrentCompany)
                    Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.User
                        Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, atyType, eyeEditStyle, Me.EntityManagerExtended, Me.EntityManagerRelation)
                    Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Group
                        Me.HostApplication.UIActivityManager.ScheduleNewActivityForGroup(atyType, Me.HostApplication.ApplicationState.CurrentGroup)
                    Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Territory
                        Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, atyType, eyeEditStyle, Me.EntityManagerExtended, Me.EntityManagerRelation)
                    Case Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.RolledUpResults
                End Select
            Else
                Gallanex.Common.Classes.Activities.NewActivity(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, atyType, eyeEditStyle, Me.EntityManagerExtended, Me.EntityManagerRelation)
            End If
            Me.RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "mnuACT_ScheduleCustom_Click")
        End Try
    End Sub


End Class
