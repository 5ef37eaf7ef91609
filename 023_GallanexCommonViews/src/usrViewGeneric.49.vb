' Adds activity scheduling, map and history actions to the generic grid view control. The activity
' methods pick an activity type, choose an edit style, gather a contact list, then pass the work
' to Activities.NewActivity or to the host's UI managers, and refresh the grid afterwards. The
' edit style comes from an XML-loaded table of edit forms. A schedule view mode forces the
' Gallanex control, and holding Ctrl+Alt forces the standard ACT form. The odsTypesEditForms field
' is shared: ScheduleActivity and bbScheduleCustomItemPress reload it, while
' ActivityScheduleCustom only reads whatever was loaded last. Modal dialogs and bulk deletes run
' between RemoveHostAppplicationHandlers and AddHostAppplicationHandlers, so host events raised
' meanwhile do not reach this control.
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.CustomEntities

Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Properties / Declarations "

#End Region

#Region "Activity"

    ''' <summary>
    ''' Creates an activity of the first activity type (index 0) in the context of the host's
    ''' current detail view. The edit-style table is consulted only when both custom sub-entity
    ''' managers are found. Otherwise it falls back to the host's plain scheduler with no contacts
    ''' attached.
    ''' </summary>
    Private Sub ActivityCreate()
        'Using standard ACT form.....
        Try
            ' The wait cursor covers the XML load and the framework lookups that follow.
            Cursor.Current = Cursors.WaitCursor
            'get the subentity managers for the custom activity .....
            Dim emActivity As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim emRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            ' Activities.NewActivity needs both managers. If either one is missing, the Else
            ' branch schedules through the host with no contact list.
            If Not emActivity Is Nothing And Not emRelation Is Nothing Then
                Dim odsEditFormTypes As DataSet = Nothing
                ' Reads the mapping of activity types to edit forms from the XML file named in
                ' Preferences. GetEditStyle then looks up the entry for the first activity type's
                ' name.
                odsEditFormTypes = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                Dim EditStyle As Activities.EditStyle = Activities.GetEditStyle(odsEditFormTypes, HostFramework.Activities.GetActivityType(0).Name)

                ' Holding Ctrl+Alt while invoking the command overrides the configured style and
                ' opens the standard ACT form.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    EditStyle = Activities.EditStyle.ACTForm
                End If

                ' Schedule a new activity.
                If EditStyle = Activities.EditStyle.ACTForm Then

                    'Guess what no context - AHHHHHHHHHHHH.
                    Dim oContactList As ContactList
                    ' The current contact is the default list. Only the opportunity detail case
                    ' replaces it.
                    oContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                    Dim oOpportunities As OpportunityList

#Disable Warning BC42016 ' Conversion from string to type 'Type' is not supported.
                    ' The host reports the active view as an interface name string, and each
                    ' detail view is matched on that string.
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.IContactDetailView"
                            HostApplication.UIActivityManager.ScheduleNewActivity(HostApplication.ActFramework.Activities.GetActivityType(0), oContactList)
                        Case "Act.UI.ICompanyDetailView"
                            HostApplication.UIActivityManager.ScheduleNewActivity(HostApplication.ActFramework.Activities.GetActivityType(0), oContactList)
                        Case "Act.UI.IGroupDetailView"
                            HostApplication.UIActivityManager.ScheduleNewActivity(HostApplication.ActFramework.Activities.GetActivityType(0), oContactList)
                        ' On an opportunity detail view, the activity is built and saved directly
                        ' instead of through ScheduleNewActivity. This lets the opportunity link
                        ' and contacts be set before the user edits it.
                        Case "Act.UI.IOpportunityDetailView"
                            'try to get a reference to the contact tab of the current view and an Opportunity
                            Dim ctlContact As usrViewGeneric
                            ' Looks up the sibling contact tab by its control name inside the
                            ' current view. If the tab is absent, all contacts of the opportunity
                            ' are used.
                            ctlContact = ACTAPPFunctions.FindControl("usrViewGeneric_Contact", HostApplication.CurrentView)

                            If Not ctlContact Is Nothing Then
                                ' No selected contact in the tab means no row was picked, so every
                                ' contact on the opportunity is attached.
                                If ctlContact.GetContactSelected Is Nothing Then
                                    oContactList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)

                                Else
                                    oContactList = ctlContact.GetContactListSelected(True)
                                End If

                            Else
                                'no contact tab
                                oContactList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
                            End If

                            ' The current opportunity wrapped as a one-item list, so it can be
                            ' passed to SetOpportunities.
                            oOpportunities = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)

                            'Create activity  - Impact-504
                            Dim oActivity As Act.Framework.Activities.Activity = Nothing
                            Dim oTemplateActivity As Act.Framework.Activities.ActivityTemplate = Nothing

                            ' CreateActivity returns a template. The ExternalId is set to the
                            ' template's own ActivityId string so that the saved activity can be
                            ' recognised in the fallback scan below.
                            oTemplateActivity = HostFramework.Activities.CreateActivity(HostApplication.ActFramework.Activities.GetActivityType(0))
                            oTemplateActivity.IsAlarmed = False
                            oTemplateActivity.ExternalId = oTemplateActivity.ActivityId.ToString  'Set external ID so we can find it.
                            oTemplateActivity.SetOpportunities(oOpportunities)
                            ' The existing contacts are cleared first, so the activity carries
                            ' only the contacts chosen above.
                            oTemplateActivity.ActivityContacts.Clear()
                            For Each oContact As Act.Framework.Contacts.Contact In oContactList
                                oTemplateActivity.ActivityContacts.Add(oContact)
                            Next
                            oTemplateActivity.Regarding = HostApplication.ApplicationState.CurrentOpportunity.Name
                            ' The template is persisted here. The following lookup by GUID needs
                            ' the activity to exist already.
                            oTemplateActivity.Update()

                            ' Fetches the saved activity as an Activity object by the template's
                            ' GUID, because EditActivity and DeleteActivity work on Activity
                            ' objects.
                            oActivity = Activities.GetActivityByGuid(HostFramework, oTemplateActivity.ActivityId, CType(1, Act.Framework.Activities.FirstInstanceRestriction), True)

                            'In case of timing issue
                            If oActivity Is Nothing Then
                                ' If the GUID lookup returned nothing, the opportunity's
                                ' activities are scanned for the matching ExternalId. When several
                                ' activities match, the last one is kept.
                                For Each oActivityOpp As Act.Framework.Activities.Activity In HostApplication.ApplicationState.CurrentOpportunity.GetActivities
                                    If oActivityOpp.ExternalId = oTemplateActivity.ExternalId Then
                                        oActivity = oActivityOpp
                                    End If
                                Next
                            End If

                            'Edit activity
                            If HostApplication.UIActivityManager.EditActivity(oActivity, False) = DialogResult.OK Then
                                ' OK saves the user's edits to the activity that was already
                                ' created.
                                oActivity.Update()
                            Else
                                ' Cancelling deletes the activity that was saved before the dialog
                                ' opened, using an accessor built from its organizer's user id, so
                                ' a dismissed dialog leaves no record behind.
                                Dim AccessorActivity As New ActivityAccessor(oActivity.OrganizeUserId, Nothing, Nothing)
                                HostFramework.Activities.DeleteActivity(oActivity, AccessorActivity, True)
                            End If
                        Case Else
                            ' Views not matched above schedule through the host with only the
                            ' current contact attached.
                            HostApplication.UIActivityManager.ScheduleNewActivity(HostApplication.ActFramework.Activities.GetActivityType(0), oContactList)

                    End Select
#Enable Warning BC42016 ' Conversion from string to type 'Type' is not supported.
                Else
                    Dim moContactList As ContactList
                    ' The non-ACT edit styles go through Activities.NewActivity with the current
                    ' contact as the list.
                    moContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)

                    ' Data mode Copy is passed here, whereas the other scheduling methods pass the
                    ' control's own EntityDataMode.
                    Activities.NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.Copy, HostFramework.Activities.GetActivityType(0), EditStyle, emActivity, emRelation, moContactList)
                End If
            Else
                HostApplication.UIActivityManager.ScheduleNewActivity(HostFramework.Activities.GetActivityType(0))
            End If
        Catch ex As System.Exception
            ' Errors are logged and swallowed, so the caller sees no failure.
            LogError.Write(ex, "ActivityCreate")
        End Try

    End Sub

    ''' <summary>
    ''' The three wrappers below each pass a fixed index into the framework's activity type list: 0
    ''' here, 1 and 2 in the next two.
    ''' </summary>
    Private Sub ScheduleActivityCall()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(0))

    End Sub

    Private Sub ScheduleActivityMeeting()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(1))
    End Sub
    Private Sub ScheduleActivityToDo()
        ScheduleActivity(HostApplication.ActFramework.Activities.GetActivityType(2))
    End Sub

    ''' <summary>
    ''' Schedules an activity of the given type from the grid selection. Nothing happens when no row
    ''' is selected.
    ''' </summary>
    Private Sub ScheduleActivity(ByVal aActivityType As Act.Framework.Activities.ActivityType)
        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then Return

            ' A single selected row goes through NewActivity with the configured edit style and no
            ' contact list. Several rows build a contact list first.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
                ' The table is reloaded on every call and stored in the shared field, which
                ' ActivityScheduleCustom later reads without reloading.
                odsTypesEditForms = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                Dim EditStyle As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, aActivityType.Name)
                ' Schedule view modes always use the Gallanex control. The Ctrl+Alt check comes
                ' after this one, so the keys still win.
                If EntityViewMode = GallanexEnumorators.EntityViewMode.Schedule_Young Or EntityViewMode = GallanexEnumorators.EntityViewMode.Schedule_Mature Then
                    EditStyle = Activities.EditStyle.WithGallanexControl
                End If

                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    EditStyle = Activities.EditStyle.ACTForm
                End If

                ' The single-row call passes no contact list. It uses the control's
                ' EntityManagerExtended and EntityManagerRelation instead of fetching fresh
                ' managers.
                Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, aActivityType, EditStyle, EntityManagerExtended, EntityManagerRelation)
                RefreshList()
            Else
                Dim oContactList As ContactList = Nothing
                ' With several rows selected, contacts are collected according to the table. For
                ' companies, groups and opportunities, only the first entity in the list built
                ' from the current row is used. The activity and custom-list tables leave the list
                ' as Nothing.
                Select Case HostTableName
                    Case ACTTableName.tbContacts
                        oContactList = Contacts.GetContactListBySelectedGridItems(HostFramework, usrGridExGeneric.GridEX)
                    Case ACTTableName.tbCompanies
                        Dim oCompanyList As CompanyList = GetCompanyList(usrGridExGeneric.GridEX.GetRow())
                        ' The Count check guards against indexing into an empty list.
                        If oCompanyList.Count > 0 Then
                            oContactList = oCompanyList(0).GetContacts(Nothing)
                        End If
                    Case ACTTableName.tbGroups
                        Dim oGroupList As GroupList = GetGroupList(usrGridExGeneric.GridEX.GetRow())
                        If oGroupList.Count > 0 Then
                            oContactList = oGroupList(0).GetContacts(Nothing)
                        End If
                    Case ACTTableName.tbOpportunities
                        Dim oOpportunityList As OpportunityList = GetOpportunityList(usrGridExGeneric.GridEX.GetRow())
                        If oOpportunityList.Count > 0 Then
                            oContactList = oOpportunityList(0).GetContacts(Nothing)
                        End If
                    Case ACTTableName.tbActivities
                    Case ACTTableName.tbCustomLists
                End Select

                ' When this preference holds the string TRUE, the list built above is discarded
                ' and replaced by the current contact alone.
                If Preferences.GetValue("Activity.AttachCurrentContact") = "TRUE" Then
#Disable Warning BC42016 ' Conversion from string to type 'Type' is not supported.
                    Dim oContacts As ContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)

#Enable Warning BC42016 ' Conversion from string to type 'Type' is not supported.
                    oContactList = oContacts
                End If

                ' The start is the current date at midnight and the end is 15 minutes later. For
                ' example, a start at 00:00 gives an end at 00:15 on the same day. The Gallanex
                ' control is always used here, so neither the edit-style table nor Ctrl+Alt
                ' affects the multi-row path.
                Gallanex.Common.Classes.Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, aActivityType, Now.Date, Now.Date.AddMinutes(15), oContactList, Activities.EditStyle.WithGallanexControl, EntityManagerExtended, EntityManagerRelation)
                RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ScheduleActivity")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the multiple-activity dialog with host handlers detached. Finally reattaches them even
    ''' if the dialog throws, and Using disposes the form.
    ''' </summary>
    Private Sub bbScheduleMultipleSeries()
        Try
            RemoveHostAppplicationHandlers()
            Try
                Using adlg As New frmActivitesMultiple(HostApplication, HostFramework)
                    adlg.ShowDialog()
                End Using
            Finally
                AddHostAppplicationHandlers()
            End Try
        Catch ex As Exception
            LogError.Write(ex, "bbScheduleMultiple_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Menu handler for the DevExpress popup. The item Tag is either the marker Activity:MULTIPLE
    ''' or the GUID string of an activity type.
    ''' </summary>
    Private Sub bbScheduleCustomItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        PopupMenuACTContacts.HidePopup()
        Try
            If e.Item.Tag = "Activity:MULTIPLE" Then
                bbScheduleMultipleSeries()
            Else
                ' The multi-series branch skips this cursor and the style logic; only single-type
                ' scheduling needs them.
                Cursor.Current = Cursors.WaitCursor

                Dim oSecurityGroup As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

                Dim oActivityType As Act.Framework.Activities.ActivityType = Nothing
                If Not e.Item Is Nothing Then
                    ' Compares each type's GUID string with the Tag and keeps the last match. If
                    ' nothing matches, the type falls back to index 1 below.
                    Dim oActivityTypes() As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityTypes(False)
                    For Each AT As Act.Framework.Activities.ActivityType In oActivityTypes
                        If AT.ActivityTypeGuid.ToString = e.Item.Tag.ToString Then
                            oActivityType = AT
                        End If
                    Next
                End If
                If oActivityType Is Nothing Then
                    oActivityType = HostFramework.Activities.GetActivityType(1)
                End If


                ' Reloads the shared edit-form table before the style lookup for the chosen type.
                odsTypesEditForms = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)

                Dim EditStyle As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, oActivityType.Name)
                ' Schedule view modes force the Gallanex control, and the later Ctrl+Alt check can
                ' still switch to the ACT form.
                If EntityViewMode = GallanexEnumorators.EntityViewMode.Schedule_Young Or EntityViewMode = GallanexEnumorators.EntityViewMode.Schedule_Mature Then
                    EditStyle = Activities.EditStyle.WithGallanexControl
                End If

                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    EditStyle = Activities.EditStyle.ACTForm
                End If

                'get the subentity managers for the custom activity .....
                Dim emActivity As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                Dim emRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

                ' Starts from the selected contacts. The preference or the activity-table branch
                ' below may replace them.
                Dim moContactList As ContactList = GetContactListSelected(True)
                If Preferences.GetValue("Activity.AttachCurrentContact") = "TRUE" Then
#Disable Warning BC42016 ' Conversion from string to type 'Type' is not supported.
                    Dim oContacts As ContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
#Enable Warning BC42016 ' Conversion from string to type 'Type' is not supported.
                    moContactList = oContacts
                Else
                    ' In the activities table, the contacts of the first selected activity are
                    ' used.
                    If Me.HostTableName = ACTTableName.tbActivities Then
                        If GetActivityListSelected(True).Count > 0 Then
                            ' GetActivityListSelected is called again here to index its first
                            ' item, after the Count check confirmed it is not empty.
                            moContactList = Activities.GetContacts(HostFramework, GetActivityListSelected(True)(0))
                        End If
                    Else
                        moContactList = GetContactListSelected(True)
                    End If
                End If
                If Preferences.GetValue("Activity.AttachCurrentContact") = "TRUE" Then
                    moContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                End If


                ' Freshly fetched sub-entity managers are passed here, not the control's stored
                ' ones.
                Activities.NewActivity(HostApplication, HostFramework, Me.EntityDataMode, oActivityType, EditStyle, emActivity, emRelation, moContactList)
            End If
            ' The grid is refreshed after both branches, including after the multi-series dialog
            ' closes.
            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "bbCustomActivityItemPress")
        End Try
    End Sub

    ''' <summary>
    ''' Janus command-bar counterpart of bbScheduleCustomItemPress. Sender is an Object, so
    ''' TagString is resolved at run time; a sender without that member throws, and the error is
    ''' logged.
    ''' </summary>
    Private Sub ActivityScheduleCustom(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        PopupMenuACTContacts.HidePopup()

        Try
            'try to locate the account based on the object.tag.string
            Dim oSecurityGroup As CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord.ID)

            Dim oActivityType As Act.Framework.Activities.ActivityType = Nothing
            If Not sender.TagString Is Nothing Then
                Dim oActivityTypes() As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityTypes(False)
                For Each AT As Act.Framework.Activities.ActivityType In oActivityTypes
                    ' The last activity type whose GUID string equals the tag is kept. With no
                    ' match, the type falls back to index 1.
                    If AT.ActivityTypeGuid.ToString = sender.TagString Then
                        oActivityType = AT
                    End If
                Next
            End If
            If oActivityType Is Nothing Then
                oActivityType = HostFramework.Activities.GetActivityType(1)
            End If

            ' Uses the edit-form table as last loaded by ScheduleActivity or
            ' bbScheduleCustomItemPress. It is not reloaded here, so the lookup reflects that
            ' earlier load.
            Dim EditStyle As Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, oActivityType.Name)

            ' The style overrides follow the same order as elsewhere: schedule views first, then
            ' Ctrl+Alt, which decides last.
            If EntityViewMode = GallanexEnumorators.EntityViewMode.Schedule_Young Or EntityViewMode = GallanexEnumorators.EntityViewMode.Schedule_Mature Then
                EditStyle = Activities.EditStyle.WithGallanexControl
            End If

            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                EditStyle = Activities.EditStyle.ACTForm
            End If

            'get the subentity managers for the custom activity .....
            Dim emActivity As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Dim emRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)

            ' Starts as Nothing. In the activities table with no activity selected, NewActivity
            ' receives no contact list.
            Dim moContactList As ContactList = Nothing
            If Preferences.GetValue("Activity.AttachCurrentContact") = "TRUE" Then
                Dim oContacts As ContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                moContactList = oContacts
            Else
                If Me.HostTableName = ACTTableName.tbActivities Then
                    If GetActivityListSelected(True).Count > 0 Then
                        moContactList = Activities.GetContacts(HostFramework, GetActivityListSelected(True)(0))
                    End If
                Else
                    moContactList = GetContactListSelected(True)
                End If
            End If

            ' Passes the control's EntityDataMode and the fresh managers, then refreshes the grid.
            Activities.NewActivity(HostApplication, HostFramework, EntityDataMode, oActivityType, EditStyle, emActivity, emRelation, moContactList)
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "ActivityScheduleCustom")
        End Try
    End Sub

#End Region

#Region "Maps"
    ''' <summary>
    ''' Opens the map form for the contacts behind the current selection. Each table has its own
    ''' helper that turns selected entities into contacts, and custom sub-entities take the Else
    ''' branch.
    ''' </summary>
    Public Sub OpenMapit()
        Try
            Dim oContactList As ContactList = Nothing

            Select Case HostTableName
                Case ACTTableName.tbContacts
                    oContactList = GetContactListSelected(True)
                Case ACTTableName.tbCompanies
                    oContactList = Companies.GetContacts(HostFramework, GetCompanyListSelected(True), False)
                Case ACTTableName.tbGroups
                    oContactList = Groups.GetContacts(HostFramework, GetGroupListSelected(True), False)
                ' Products share the opportunity path, so the map shows contacts of the selected
                ' opportunities.
                Case ACTTableName.tbOpportunities, ACTTableName.tbProducts
                    oContactList = Opportunities.GetContacts(HostFramework, GetOpportunityListSelected(True), False)
                Case ACTTableName.tbActivities
                    oContactList = Activities.GetContacts(HostFramework, GetActivityListSelected(True), False)
                Case Else
                    oContactList = CustomSubEntity.GetContacts(HostFramework, GetCustomSubEntityList(True), False)
            End Select

            ' The user's own contact record, wrapped as a one-item list, is passed as the home
            ' location.
            Dim ocmpHome As ContactList = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord())
            Dim oMapit As New frmMapit(HostApplication, HostFramework, ocmpHome, oContactList, True)
            ' The map opens modeless with Show, so this method returns while the form stays open.
            oMapit.Show()
        Catch ex As Exception
            LogError.Write(ex, "OpenMapit")
        End Try


    End Sub
#End Region

#Region "History"
    ''' <summary>
    ''' Records a history entry for the host's current detail view. Contact, company and group views
    ''' use the host recorders directly, while opportunity views also link the new history to the
    ''' opportunity. Views not matched do nothing, and EditingActive stays True on every path.
    ''' </summary>
    Private Sub HistoryCreate()

        Try

            EditingActive = True

            Dim bUseStandardActForm As Boolean = True
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    HostApplication.UIHistoryManager.RecordHistory()
                Case "Act.UI.ICompanyDetailView"
                    HostApplication.UIHistoryManager.RecordCompanyHistory(HostApplication.ApplicationState.CurrentCompany)
                Case "Act.UI.IGroupDetailView"
                    HostApplication.UIHistoryManager.RecordGroupHistory(HostApplication.ApplicationState.CurrentGroup)
                Case "Act.UI.IOpportunityDetailView"
                    'try to get a reference to the contact tab of the current view and an Opportunity
                    Dim ctlContact As usrViewGeneric
                    ' Same contact tab lookup as in ActivityCreate. Either the selected contacts
                    ' or all of the opportunity's contacts are used.
                    ctlContact = ACTAPPFunctions.FindControl("usrViewGeneric_Contact", HostApplication.CurrentView)
                    Dim oContactList As ContactList = Nothing
                    If Not ctlContact Is Nothing Then
                        If ctlContact.GetContactSelected Is Nothing Then
                            oContactList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
                        Else
                            oContactList = ctlContact.GetContactListSelected(True)
                        End If

                    Else
                        'no contact tab
                        oContactList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
                    End If
                    ' The completion handler is attached only around this RecordHistory call, so
                    ' histories created during it are linked to the current opportunity. Finally
                    ' detaches it so histories created later elsewhere are not tagged.
                    AddHandler HostFramework.Histories.CreateHistoryComplete, AddressOf HistoryCreateCompleteAddOpp
                    Try
                        HostApplication.UIHistoryManager.RecordHistory(oContactList)
                    Finally
                        RemoveHandler HostFramework.Histories.CreateHistoryComplete, AddressOf HistoryCreateCompleteAddOpp
                    End Try
                    ' Refreshes the grid after the opportunity history is recorded; the other
                    ' cases leave the list as it was.
                    RefreshList()

                Case Else

            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "HistoryCreate")
        End Try
    End Sub

    ''' <summary>
    ''' Handles history creation: replaces the history's opportunity list with the current
    ''' opportunity alone, then saves it.
    ''' </summary>
    Private Sub HistoryCreateCompleteAddOpp(ByVal hist As Act.Framework.Histories.History)
        hist.OpportunityList = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)
        hist.Update()
    End Sub

    ''' <summary>
    ''' Opens the history on the current grid row in the host's history display, then refreshes.
    ''' EditingActive is reset to False only when the history was found.
    ''' </summary>
    Private Sub HistoryEdit()
        Try
            'bring history record up
            Dim oHistory As Act.Framework.Histories.History = GetHistory(Me.usrGridExGeneric.GridEX.GetRow())
            Dim bStatus As Boolean
            Dim bSuccess As Boolean = False

            EditingActive = True

            If Not oHistory Is Nothing Then
                bStatus = True
                HostApplication.UIHistoryManager.Display(oHistory.ID)
                RefreshList()
                EditingActive = False

            Else
                ' Shown when GetHistory finds no history for the current row.
                MessageBox.Show("History could not be found.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "HistoryEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected history rows after confirmation. It proceeds only when the current row
    ''' has a data row, and then branches on the selection count; zero selected rows does nothing.
    ''' </summary>
    Private Function HistoryDelete() As Boolean
        Try
            If Not Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row).DataRow Is Nothing Then
                Select Case Me.usrGridExGeneric.GridEX.SelectedItems.Count
                    Case 0
                    Case 1
                        ' Button2 (No) is the default, so pressing Enter does not confirm the
                        ' delete.
                        If MessageBox.Show("Are you sure you want to delete this " & EntityName & " record?" & ControlChars.Cr & ControlChars.Cr & "Deleting cannot be undone.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Dim oHistory As Act.Framework.Histories.History = GetHistory(Me.usrGridExGeneric.GridEX.GetRow())
                            Dim bStatus As Boolean
                            Dim bSuccess As Boolean = False

                            HostFramework.Histories.DeleteHistory(oHistory)

                            RefreshList()
                        Else
                            ' A declined single delete returns False explicitly.
                            Return False
                        End If
                    Case Else
                        ' Host handlers are detached before the confirmation and the bulk deletes,
                        ' and are reattached below whichever answer is given.
                        RemoveHostAppplicationHandlers()
                        Dim icount As Integer = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                        Dim msg As String = "Are you sure you want to delete these " & icount.ToString & " " & EntityName & " records?" & _
                                            ControlChars.Cr & ControlChars.Cr & _
                                            "Deleting cannot be undone."
                        Dim bDelete As Boolean = False
                        If MessageBox.Show(msg, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            oProgressBar = New frmProgressBar
                            oProgressBar.Text = "Impact Suite: deleting"
                            ' The progress bar appears only for more than three rows. For example,
                            ' with 4 rows the maximum is 4 and each row steps once. With 3 or
                            ' fewer the form is created but never shown, so the Visible check
                            ' skips PerformStep.
                            If icount > 3 Then
                                oProgressBar.Visible = True
                                oProgressBar.ProgressBar1.Value = 0 'clear
                                oProgressBar.ProgressBar1.Maximum = icount
                                oProgressBar.Show()
                                oProgressBar.Refresh()
                            End If

                            Dim oHistory As Act.Framework.Histories.History = Nothing
                            ' Each selected row is resolved and deleted on its own. A failure on
                            ' one row is swallowed, so the remaining rows are still processed.
                            For Each gi As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                                oHistory = GetHistory(gi.GetRow())
                                Dim bSuccess As Boolean = False
                                Try
                                    If Not oHistory Is Nothing Then
                                        HostFramework.Histories.DeleteHistory(oHistory)
                                    End If
                                Catch ex As Exception
                                    'not really concerned about anything here. There is no guarentees the objects can be deleted 
                                End Try
                                If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                            Next
                            ' Closes the progress form whether or not it was shown.
                            oProgressBar.Close()
                            bDelete = True
                        Else
                            bDelete = False
                        End If

                        ' Handlers are reattached before RefreshList, so the refresh runs with
                        ' normal host event handling in place.
                        AddHostAppplicationHandlers()
                        RefreshList()
                        ' Returns True when the bulk delete was confirmed and False when it was
                        ' declined.
                        Return bDelete
                End Select
            End If

        Catch ex As System.Exception
            ' Errors are logged and the function then ends without an explicit Return.
            LogError.Write(ex, "HistoryDelete")
        End Try
    End Function

#End Region

End Class
