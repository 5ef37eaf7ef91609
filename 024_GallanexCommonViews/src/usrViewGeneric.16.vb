' Adds, edits and deletes items for the grid view, choosing the action by the host table type. For
' the sub-entity table, SubItemNew first saves any current host records that are still new. It
' then builds parent lists of contacts, companies, groups and opportunities from the view mode and
' tab mode, and adds the item either inline or through a popup edit form kept in a field.
' SubItemEdit(item) reuses that same popup form, and the parameterless SubItemEdit finds the item
' from the current grid row. Before-events carry a Cancel flag that stops the operation, and
' after-events report the result. Host and grid event handlers are detached while each operation
' runs and reattached in Finally blocks.
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Classes.ExceptionCustom

Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' Raises EventBeforeNew first. If it is not cancelled, every table except SubEntity is handed
    ''' to a host create dialog or to HistoryCreate or NoteCreate, and for those tables no
    ''' EventAfterNew is raised. A permission-denied exception shows a message box; any other
    ''' exception is only logged.
    ''' </summary>
    Public Sub SubItemNew()
        ' Stays Nothing when the add routine returns nothing. EventAfterNew is then raised with a
        ' Nothing sender and item.
        Dim iCSN As CustomSubEntityGallanex = Nothing
        Dim iCSNArg As CustomEntityItemEventArgs
        Dim oContactList As Contacts.ContactList
        Dim oCompanyList As Companies.CompanyList
        Dim oGroupList As Groups.GroupList
        Dim OpportunityList As Opportunities.OpportunityList
        Dim bIsDetailsView As Boolean

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Host handlers are detached while the new item is created, so host record changes
            ' made here do not trigger a refresh mid-add. They are reattached when the method
            ' ends, on every path.
            Me.RemoveHostAppplicationHandlers()

            'Fire Before New Event
            iCSNArg = New CustomEntityItemEventArgs(Nothing, Nothing, EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, Me.PreferencesEntity)
            ' The arguments carry no item because none exists yet. A handler that sets Cancel
            ' stops the add for every table type.
            RaiseEvent EventBeforeNew(Nothing, iCSNArg)
            If iCSNArg.Cancel = False Then
                Select Case HostTableName
                    Case ACTData.ACTTableName.Contact
                        Me.HostApplication.UIContactManager.CreateContact()

                    Case ACTData.ACTTableName.Company
                        Me.HostApplication.UICompanyManager.CreateCompany()

                    Case ACTData.ACTTableName.Group
                        Me.HostApplication.UIGroupManager.CreateGroup()

                    Case ACTData.ACTTableName.Opportunity
                        Me.HostApplication.UIOpportunityManager.ShowDetailView()

                    Case ACTData.ACTTableName.Activity
                        ' New activities start with the meeting activity type.
                        Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(StandardActivityType.Meeting))


                    Case ACTData.ACTTableName.History
                        Me.HistoryCreate()

                    Case ACTData.ACTTableName.Notes
                        Me.NoteCreate()

                    Case ACTData.ACTTableName.SubEntity
                        ' Failures while saving the host records are swallowed by the empty Catch,
                        ' so the add goes on even if a save fails.
                        Try
                            'If ACT Sub Entity was created after record was selected in ACT detail view then 
                            'the record is not saved which causes the subentity list not to refresh.
                            'Need to resolved by checking if ACT record is a New Record which means not save then save.
                            If Not Me.HostApplication Is Nothing Then

                                If Not Me.HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                    ' Only a record whose IsNew is True is saved; records that are
                                    ' already stored are left untouched.
                                    If (CType(Me.HostApplication.ApplicationState.CurrentContact, MutableEntity).IsNew = True) Then
                                        CType(Me.HostApplication.ApplicationState.CurrentContact, MutableEntity).Update()
                                    End If
                                End If

                                If Not Me.HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                    If (CType(Me.HostApplication.ApplicationState.CurrentCompany, MutableEntity).IsNew = True) Then
                                        CType(Me.HostApplication.ApplicationState.CurrentCompany, MutableEntity).Update()
                                    End If
                                End If

                                If Not Me.HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                    If (CType(Me.HostApplication.ApplicationState.CurrentGroup, MutableEntity).IsNew = True) Then
                                        CType(Me.HostApplication.ApplicationState.CurrentGroup, MutableEntity).Update()
                                    End If
                                End If

                                If Not Me.HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                                    If (CType(Me.HostApplication.ApplicationState.CurrentOpportunity, MutableEntity).IsNew = True) Then
                                        ' The opportunity is updated through its own reference,
                                        ' while the three records above are updated through a
                                        ' MutableEntity cast.
                                        Me.HostApplication.ApplicationState.CurrentOpportunity.Update()
                                    End If
                                End If
                            End If

                        Catch iEX2 As Exception
                        End Try

                        ' All lists are reset so that only the branches below decide the parents.
                        ' Any list still Nothing is passed to the add routine as Nothing.
                        oContactList = Nothing
                        oCompanyList = Nothing
                        oGroupList = Nothing
                        OpportunityList = Nothing

                        If Not Me.HostApplication Is Nothing Then
                            ' Standalone view uses the user's own record and Details view follows
                            ' the tab mode. List view follows the entity's ParentEntity flags.
                            ' Grid view and any other mode fall into Case Else and leave all four
                            ' lists Nothing.
                            Select Case Me.EntityViewMode
                                Case EntityViewMode.Standalone_View
                                    ' In standalone view the only parent is the contact returned
                                    ' by GetMyRecord.
                                    oContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostFramework.Contacts.GetMyRecord)
                                Case EntityViewMode.Details_View
                                    Select Case Me.EntityTabMode
                                        Case EntityTabMode.Contact_Tab
                                            If Not Me.HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                                oContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostApplication.ApplicationState.CurrentContact)

                                                Dim sACN_Value As String = String.Empty
                                                ' The AttachCompanyOnNew preference is upper-cased
                                                ' before matching, so "all" and "All" both act as
                                                ' "ALL". "ALL" takes the companies from
                                                ' GetCompaniesByStaticContact, and "CURRENT" takes
                                                ' only the company with the contact's CompanyID. Any
                                                ' other value rewrites the preference to "None" and
                                                ' attaches no company.
                                                sACN_Value = Me.Preferences.GetValue("AttachCompanyOnNew")
                                                Select Case sACN_Value.ToString.ToUpper
                                                    Case "ALL"
                                                        oCompanyList = Me.HostFramework.Companies.GetCompaniesByStaticContact(Me.HostApplication.ApplicationState.CurrentContact, Nothing)

                                                    Case "CURRENT"
                                                        oCompanyList = Me.HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {Me.HostApplication.ApplicationState.CurrentContact.CompanyID})
                                                    Case Else
                                                        Me.Preferences.SetValue("AttachCompanyOnNew", "None")
                                                End Select

                                            Else
                                                ' Exit Sub inside the Try still runs the outer
                                                ' Finally, so host handlers come back, but
                                                ' EventAfterNew is not raised.
                                                MessageBox.Show("There is no contact selected at this time. Can not add a new item.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                                Exit Sub
                                            End If
                                        ' The company tab uses the current company. If there is
                                        ' none, the user picks companies in a selection dialog,
                                        ' and cancelling that dialog abandons the add.
                                        Case EntityTabMode.Company_Tab
                                            If Not Me.HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                                oCompanyList = Me.HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompany)
                                            Else
                                                Dim iFrm As New frmSelectGroupCompany(Me.HostFramework, EntityName)
                                                iFrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                                                If iFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                                    oCompanyList = iFrm.SelectedCompanies
                                                Else
                                                    Exit Sub
                                                End If
                                            End If
                                        ' The group tab works the same way as the company tab,
                                        ' with group selection and the same exit when the dialog
                                        ' is cancelled.
                                        Case EntityTabMode.Group_Tab
                                            If Not Me.HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                                oGroupList = Me.HostFramework.Groups.GetGroupAsGroupList(Me.HostApplication.ApplicationState.CurrentGroup)
                                            Else
                                                Dim iFrm As New frmSelectGroupCompany(Me.HostFramework, EntityName)
                                                iFrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
                                                If iFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                                    oGroupList = iFrm.SelectedGroups
                                                Else
                                                    Exit Sub
                                                End If
                                            End If
                                        Case EntityTabMode.Opportunity_Tab
                                            '======================================================================================
                                            'Conditional Compile Code
                                            If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                                                'Call by Act version 12.0+
                                                OpportunityList = CallByName(Me.HostFramework.Opportunities, "GetOpportunityAsOpportunityList", CallType.Method, CallByName(Me.HostApplication.ApplicationState, "CurrentOpportunity", CallType.Method))
                                            End If
                                            '======================================================================================
                                        Case Else

                                    End Select
                                Case EntityViewMode.List_View
                                    ' ParentEntity is a flag set, and each And test checks one
                                    ' permitted parent type. For example, with Contact Or Company
                                    ' set and a current contact, the contact list is built and the
                                    ' company branch below is skipped.
                                    Dim iParentEntityType As ParentEntity = Me.EntityManager.ManagedEntity.ParentEntity
                                    If (iParentEntityType And ParentEntity.Contact) = ParentEntity.Contact Then
                                        If Not Me.HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                            oContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostApplication.ApplicationState.CurrentContact)

                                            Dim sACN_Value As String = String.Empty
                                            sACN_Value = Me.Preferences.GetValue("AttachCompanyOnNew")
                                            Select Case sACN_Value.ToString.ToUpper
                                                Case "ALL"
                                                    oCompanyList = Me.HostFramework.Companies.GetCompaniesByStaticContact(Me.HostApplication.ApplicationState.CurrentContact, Nothing)

                                                Case "CURRENT"
                                                    oCompanyList = Me.HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {Me.HostApplication.ApplicationState.CurrentContact.CompanyID})
                                                Case Else
                                                    Me.Preferences.SetValue("AttachCompanyOnNew", "None")
                                            End Select

                                        End If
                                    End If
                                    ' The priority is contact, then company, then group, then
                                    ' opportunity. Each lower type is tried only while every
                                    ' higher list is still Nothing. A permitted contact flag with
                                    ' no current contact therefore falls through to the company
                                    ' check.
                                    If oContactList Is Nothing Then
                                        If (iParentEntityType And ParentEntity.Company) = ParentEntity.Company Then
                                            If Not Me.HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                                oCompanyList = Me.HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompany)
                                            Else
                                                Dim iFrm As New frmSelectGroupCompany(Me.HostFramework, EntityName)
                                                iFrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                                                ' Unlike the Details view path, cancelling this
                                                ' dialog does not exit. It leaves the company list
                                                ' Nothing, so the group check runs next.
                                                If iFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                                    oCompanyList = iFrm.SelectedCompanies
                                                End If
                                            End If
                                        End If
                                        If oCompanyList Is Nothing Then
                                            If (iParentEntityType And ParentEntity.Group) = ParentEntity.Group Then
                                                If Not Me.HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                                    oGroupList = Me.HostFramework.Groups.GetGroupAsGroupList(Me.HostApplication.ApplicationState.CurrentGroup)
                                                Else
                                                    Dim iFrm As New frmSelectGroupCompany(Me.HostFramework, EntityName)
                                                    iFrm.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
                                                    ' Cancelling the group dialog likewise leaves the
                                                    ' list Nothing and moves on to the opportunity
                                                    ' check.
                                                    If iFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                                        oGroupList = iFrm.SelectedGroups
                                                    End If
                                                End If
                                            End If
                                            If oGroupList Is Nothing Then
                                                If (iParentEntityType And ParentEntity.Opportunity) = ParentEntity.Opportunity Then
                                                    '==================================================================
                                                    'Conditional Compile Code
                                                    If Not Me.HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                                                        ' Opportunities come only from the current
                                                        ' opportunity; no selection dialog is offered.
                                                        OpportunityList = Me.HostFramework.Opportunities.GetOpportunityAsOpportunityList(Me.HostApplication.ApplicationState.CurrentOpportunity)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' This check runs only in List view. For example, an entity
                                    ' with only the Opportunity flag and no current opportunity
                                    ' reaches this point with all four lists Nothing and is
                                    ' refused.
                                    If oContactList Is Nothing And oCompanyList Is Nothing And oGroupList Is Nothing And OpportunityList Is Nothing Then
                                        MessageBox.Show("There is no contact, company, group or opportunity selected at this time. Can not add a new item.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                Case Else

                            End Select
                        Else
                            ' With no host application, the user's own record becomes the parent
                            ' contact.
                            oContactList = Me.HostFramework.Contacts.GetContactAsContactList(Me.HostFramework.Contacts.GetMyRecord)
                        End If

                        'Check if the ACTSubEntity is setup to edit in popup window.
                        bIsDetailsView = True
                        ' bIsDetailsView True means editing happens in the popup form. It becomes
                        ' False only when the view mode's preference equals exactly "FALSE", a
                        ' case-sensitive comparison. The empty Grid_View case keeps True.
                        Select Case Me.EntityViewMode
                            Case EntityViewMode.Grid_View

                            Case EntityViewMode.Details_View
                                If (Me.Preferences.GetValue("SubEntity.DetailsView.EditInPopupWindow") = "FALSE") Then
                                    bIsDetailsView = False
                                End If
                            Case EntityViewMode.List_View
                                If (Me.Preferences.GetValue("SubEntity.ListView.EditInPopupWindow") = "FALSE") Then
                                    bIsDetailsView = False
                                End If
                            Case Else
                                bIsDetailsView = True
                        End Select


                        If bIsDetailsView = False Then

                            ' Inline add: no form is passed and the last argument is False. A
                            ' returned item is then saved, the list reloaded and the record
                            ' position moved to it.
                            iCSN = CustomSubEntity.SubEntityItemAddToBindingSource(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing, Me.usrGridExGeneric.GridEX, oContactList, oCompanyList, oGroupList, OpportunityList, Me.PreferencesEntity, Me.Preferences, Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName, String.Empty, String.Empty, Nothing, False)
                            If Not iCSN Is Nothing Then

                                ' The inline path saves the new item explicitly with Update before
                                ' RefreshList reloads the data.
                                CType(iCSN, MutableEntity).Update()

                                ' The list is reloaded before SplitContainerSetRecordPosition
                                ' looks for the new item.
                                RefreshList()

                                Me.SplitContainerSetRecordPosition(iCSN)

                            End If

                            ' After an inline add, a full-screen splitter is switched to
                            ' horizontal view; other splitter modes are left as they are.
                            If Me.SplitContainerGetViewMode = GallanexEnumorators.SplitterMode.FullScreen Then Me.SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.HorizontalView, False)
                        Else
                            'Check if the frmSubEntityItemEditGallanex has already been allocated, 
                            'then there is no need to instantise new, 
                            'just assign it to the frmSubEntityItemEditGallanex instance

                            If frmSubEntityItemEditGallanex Is Nothing Then
                                ' The form is built with the arguments current at its first use. A
                                ' form that already exists is reused without being rebuilt, so
                                ' later adds and edits share one instance.
                                frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, Me.usrGridExGeneric.GridEX, PreferencesEntity, Preferences, Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName)
                            End If

                            'Pass the same frmSubEntityItemEditGallanex as it is allocated, 
                            'ONLY allcated by reference so that any changes made inside this function will reflect changes 
                            'interms of form rectangle back to the calling pointer.
                            AddHandler CustomSubEntity.EventAddNew, AddressOf CustomSubEntity_EventAddNew
                            ' The handler forwards EventAddNew as this control's EventNew only
                            ' while the popup add runs. The Finally removes it even if the add
                            ' throws, so repeated adds do not stack duplicate handlers.
                            Try

                                ' Popup add: the shared form is passed with True as the last
                                ' argument, and no explicit Update follows on this path.
                                iCSN = CustomSubEntity.SubEntityItemAddToBindingSource(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing, Me.usrGridExGeneric.GridEX, oContactList, oCompanyList, oGroupList, OpportunityList, Me.PreferencesEntity, Me.Preferences, Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName, String.Empty, String.Empty, frmSubEntityItemEditGallanex, True)


                                If Not iCSN Is Nothing Then
                                    RefreshList()

                                    SplitContainerSetRecordPosition(iCSN)

                                    ' SplitContainerSetRecordPosition moves the binding source,
                                    ' and the grid row is then set to that position so the
                                    ' highlighted row matches the new item.
                                    Me.usrGridExGeneric.GridEX.Row = Me.EntityBindingSource.Position
                                End If

                            Finally
                                RemoveHandler CustomSubEntity.EventAddNew, AddressOf CustomSubEntity_EventAddNew
                            End Try
                        End If


                        'Fire After New Event
                        iCSNArg = New CustomEntityItemEventArgs(iCSN, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, Me.PreferencesEntity)
                        ' Raised after both the inline and the popup path, including when the add
                        ' returned Nothing. The arguments carry the binding source's Current row
                        ' at that moment.
                        RaiseEvent EventAfterNew(iCSN, iCSNArg)
                End Select

            End If

        Catch iExPM As Act.Framework.PermissionDeniedException
            ' Permission failures are shown to the user and are not logged.
            MessageBox.Show(iExPM.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            ' Other failures are logged under the method name; the user sees no message.
            LogError.Write(ex, "SubItemNew")
        Finally
            ' Runs on normal completion, on cancellation, on every Exit Sub and after a caught
            ' exception.
            Me.AddHostAppplicationHandlers()
        End Try
        ' Restores the default cursor after the Try block finishes.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Passes the add routine's EventAddNew on as this control's EventNew, keeping the same sender
    ''' and arguments.
    ''' </summary>
    Private Sub CustomSubEntity_EventAddNew(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        RaiseEvent EventNew(sender, e)
    End Sub

    ''' <summary>
    ''' Edit a CustomSubEntity
    ''' </summary>
    ''' <param name="cSubEntityItem">CustomSubEntity Object</param>
    ''' <remarks></remarks>
    Public Sub SubItemEdit(ByVal cSubEntityItem As CustomSubEntityGallanex)
        ' Edits one item and raises EventBeforeEdit first, which can cancel. After a popup edit it
        ' raises EventAfterEdit, and EventAfterSave when LastModified changed. RefreshList runs at
        ' the end whether the item was Nothing, the edit was cancelled or the edit finished.
        Dim iCSNArg As CustomEntityItemEventArgs
        Dim iRowIndex As Integer
        Dim bIsDetailsView As Boolean
        Dim dtLastModified As Date
        Dim iCustomSubEntityFieldDescriptor As CustomEntityFieldDescriptor
        Dim iCustomSubEntityParentFieldDescriptor As CustomEntityFieldDescriptor

        Try
            Cursor.Current = Cursors.WaitCursor

            'Populate the EntityList list with current data if list is currently empty
            If Me.EntityBindingSource.Count = 0 Then
                ' When the binding source is empty, the list is reloaded from the manager into a
                ' new BindingSource. That new object replaces EntityBindingSource for the event
                ' arguments and for a popup form created below.
                Me.EntityList = CustomSubEntity.GetEntityList(Me.EntityManager, Nothing, Nothing)
                Me.EntityBindingSource = New BindingSource
                Me.EntityBindingSource.DataSource = Me.EntityList
            End If


            If Not cSubEntityItem Is Nothing Then

                ' While editing, contact-change refreshes and grid handlers are detached, and the
                ' inner Finally reattaches them. When cSubEntityItem is Nothing this whole block
                ' is skipped.
                RemoveHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                Me.GridEXRemoveHandlers()
                Try

                    'Fire Before Edit Event
                    iCSNArg = New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, Me.PreferencesEntity)
                    ' If a handler cancels, nothing is edited and no after-event fires, but
                    ' RefreshList below still runs.
                    RaiseEvent EventBeforeEdit(cSubEntityItem, iCSNArg)

                    iRowIndex = Me.usrGridExGeneric.GridEX.Row

                    If iCSNArg.Cancel = False Then
                        'Check if the ACTSubEntity is setup to edit in popup window.
                        bIsDetailsView = True
                        ' Uses the same rule as SubItemNew: the popup is used unless the
                        ' preference for the current view mode is exactly "FALSE".
                        Select Case Me.EntityViewMode
                            Case EntityViewMode.Grid_View

                            Case EntityViewMode.Details_View
                                If (Me.Preferences.GetValue("SubEntity.DetailsView.EditInPopupWindow") = "FALSE") Then
                                    bIsDetailsView = False
                                End If
                            Case EntityViewMode.List_View
                                If (Me.Preferences.GetValue("SubEntity.ListView.EditInPopupWindow") = "FALSE") Then
                                    bIsDetailsView = False
                                End If
                            Case Else
                                bIsDetailsView = True
                        End Select

                        ' With popup editing off, only the splitter layout changes here. No edit
                        ' call is made and no EventAfterEdit or EventAfterSave is raised.
                        If bIsDetailsView = False Then
                            'Collapse frmSubEntity and show the frmSubEntityItemEditGallanex full screen

                            If Me.SplitContainerGetViewMode = GallanexEnumorators.SplitterMode.FullScreen Then Me.SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.HorizontalView, False)
                        Else


                            '====================================
                            'Get the parentype from the Note and find the parent entity - IE Company, Contact or Group


                            Dim sParentEntityName As String = String.Empty
                            Dim oParentCustomSubEntityItem As CustomSubEntityGallanex = Nothing
                            Dim oParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                            Dim cParentCSNId As Guid

                            ' Reads the item's ParentEntityName field. In VB a Nothing string
                            ' equals String.Empty, so a missing name skips the lookup and the
                            ' parent manager and item are passed as Nothing.
                            iCustomSubEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                            sParentEntityName = CType(iCustomSubEntityFieldDescriptor.GetValue(cSubEntityItem), String)

                            If sParentEntityName <> String.Empty Then
                                iCustomSubEntityParentFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                                ' The ParentEntityID value is turned into text and parsed as a
                                ' Guid. Text that is not a valid Guid throws, and the outer Catch
                                ' logs it.
                                cParentCSNId = New Guid(iCustomSubEntityParentFieldDescriptor.GetValue(cSubEntityItem).ToString)

                                oParentEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, sParentEntityName)
                                ' If no manager exists for the parent name, the parent item stays
                                ' Nothing and the edit still runs without it.
                                If Not oParentEntityManager Is Nothing Then
                                    oParentCustomSubEntityItem = CustomSubEntity.GetCustomSubEntityByGuid(cParentCSNId, oParentEntityManager)
                                End If
                            End If

                            '==========================
                            'Check if the frmSubEntityItemEditGallanex has already been allocated, then there is no need to instantise new, just assign it to the frmSubEntityItemEditGallanex instance
                            If frmSubEntityItemEditGallanex Is Nothing Then
                                frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, Me.usrGridExGeneric.GridEX, PreferencesEntity, Preferences, Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName)
                            End If


                            ' LastModified is captured before the edit so that a save can be
                            ' detected once the form closes.
                            dtLastModified = CType(cSubEntityItem, MutableEntity).LastModified
                            'Pass the same frmSubEntityItemEditGallanex as it is allocated, only allcated by reference so that any changes made inside this function will reflect changes interms of form rectangle back to the calling pointer.
                            CustomSubEntity.SubEntityItemEdit(Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, cSubEntityItem, oParentEntityManager, oParentCustomSubEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity, Me.Preferences, True, Preferences.PreferenceFolderShared & CurrentDetailsLayoutFileName, frmSubEntityItemEditGallanex)
                            ' The item is fetched again by Id, and the after-events and the
                            ' comparison below use that fetched copy.
                            cSubEntityItem = CustomSubEntity.GetCustomSubEntityByGuid(cSubEntityItem.Id, Me.EntityManager)


                            'Fire After Edit Event
                            iCSNArg = New CustomEntityItemEventArgs(cSubEntityItem, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, Me.PreferencesEntity)
                            RaiseEvent EventAfterEdit(cSubEntityItem, iCSNArg)

                            ' For example, if LastModified was 10:00 before the edit and 10:05
                            ' after, EventAfterSave fires too. If the form closed without saving,
                            ' the dates match and only EventAfterEdit fires.
                            If dtLastModified <> cSubEntityItem.LastModified Then
                                RaiseEvent EventAfterSave(cSubEntityItem, iCSNArg)
                            End If

                            '====================================================
                            'Refresh list view
                            '==================================

                            Me.SetCustomEntityDataRowByID(EntityBindingSource.Current.id, True)
                        End If

                    End If

                Finally
                    ' Reattached even when the before-event cancelled or the edit threw, so the
                    ' control keeps reacting to contact changes.
                    AddHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    Me.GridEXAddHandlers()
                End Try
            End If

            ' Reloads the list on every path that does not throw, including a cancelled edit or a
            ' Nothing item.
            RefreshList()

        Catch iEX As Exception
            ' Exceptions from the edit, such as a bad parent Guid, are only logged.
            LogError.Write(iEX, "SubItemEdit:Sender")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the current record by routing on the host table type. For SubEntity, the item is read
    ''' from the grid's current row and passed to SubItemEdit(item).
    ''' </summary>
    Public Sub SubItemEdit()
        Dim oCSU As CustomSubEntityGallanex
        Dim oGrid As GridEX
        Dim iCursor As Cursor
        Try
            Select Case HostTableName
                Case ACTData.ACTTableName.Contact
                    Me.ContactEdit()
                Case ACTData.ACTTableName.Company
                    Me.CompanyEdit()
                Case ACTData.ACTTableName.Group
                    Me.GroupEdit()
                Case ACTData.ACTTableName.Opportunity
                    Me.OpportunityEdit()
                Case ACTData.ACTTableName.Activity
                    Me.ActivityEdit()
                Case ACTData.ACTTableName.History
                    Me.HistoryEdit()
                Case ACTData.ACTTableName.Notes
                    Me.NoteEdit()
                Case ACTData.ACTTableName.SubEntity
                    oGrid = Me.usrGridExGeneric.GridEX
                    oCSU = Me.GetSubEntityItem(Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row))
                    ' A row that yields no item raises an exception, which the Catch below logs
                    ' without telling the user.
                    If oCSU Is Nothing Then Throw New ACTCustomException("PopulateGridExRow: GetCurrentSubEntityItem returned nothing")
                    iCursor = Cursor.Current
                    ' The previous cursor is saved first and put back after SubItemEdit returns.
                    Cursor.Current = Cursors.WaitCursor
                    Me.SubItemEdit(oCSU)
                    Cursor.Current = iCursor
            End Select

        Catch iEX As Exception
            LogError.Write(iEX, "SubItemEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Returns SubEntityItemDelete's result, or False when EventBeforeDelete is cancelled. When an
    ''' exception is caught the function falls off its end, and VB then returns the Boolean default
    ''' of False.
    ''' </summary>
    Public Function SubItemDelete(ByVal cSubEntity As CustomSubEntityGallanex) As Boolean
        Dim iCSNArg As CustomEntityItemEventArgs
        Try
            'Fire Before Delete Event
            iCSNArg = New CustomEntityItemEventArgs(cSubEntity, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, Me.usrGridExGeneric.GridEX, Me.PreferencesEntity)
            ' Handlers receive the item and the binding source's current row, and can set Cancel
            ' to keep the item.
            RaiseEvent EventBeforeDelete(cSubEntity, iCSNArg)
            If iCSNArg.Cancel = False Then
                ' Removal is delegated to SubEntityItemDelete along with the binding source.
                Return (CustomSubEntity.SubEntityItemDelete(EntityBindingSource, cSubEntity))
            Else
                Return False
            End If

        Catch iEX As Act.Framework.PermissionDeniedException
            ' Permission failures are shown in a message box; other exceptions below are logged
            ' only.
            MessageBox.Show(iEX.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch iEX As Exception
            LogError.Write(iEX, "SubItemDelete:cSubEntity")
        End Try
    End Function

End Class
