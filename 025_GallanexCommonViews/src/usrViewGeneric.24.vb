' Part of a user control that shows custom sub-entity records in a grid and lets the user create
' or edit records from it. SubItemNew creates a record of whatever table the view is bound to:
' host tables go to the host UI managers or local create helpers, while custom sub-entities are
' first linked to a parent contact, company, group or opportunity and then added through
' CustomSubEntity. ContactItemEdit and SubItemEdit open existing records for editing. Around each
' change the control raises its Before/After events, so subscribers can cancel an action or react
' to it. Host and grid event handlers are detached while a change is in progress and reattached
' afterwards, so the view is not refreshed halfway through.
#Region "Imports"
Imports Microsoft.Win32
Imports Microsoft.CSharp
Imports Act.Framework

Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing.Drawing2D

Imports Microsoft.VisualBasic.CompilerServices
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

#End Region
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "UI Object - Events"


#End Region

#Region "Module Declarations"

#End Region

#Region "Module Global Properites"
#End Region

#Region "Sub Entities"
#Region "Static Members (Sub Entities)"
#End Region
#Region "Instance Members (Sub Entities)"

#Region "Edit_EventHandlers"

#End Region
#End Region
#End Region

#Region "Data Access Properties"

#End Region


#Region "Entity Public Methods"
    ''' <summary>
    ''' Creates one new record for the table in HostTableName. Subscribers to EventBeforeNew can set
    ''' Cancel to skip creation entirely. EventAddNew is forwarded as EventNew only while an edit
    ''' form is used. EventAfterNew is raised only on the custom sub-entity branch, after the item
    ''' has been added (or not) and the grid refreshed. Permission errors are shown to the user and
    ''' all other exceptions are logged, so no exception leaves this method.
    ''' </summary>
    Public Sub SubItemNew()
        Try
            ' The wait cursor stays on for the whole creation, including any selection dialog or
            ' edit form, and is reset in the Finally block.
            Cursor.Current = Cursors.WaitCursor

            ' Host application handlers are removed while the new record is created, so host
            ' record changes do not refresh this view mid-creation. They are restored when the
            ' method ends, cancelled or not.
            RemoveHostAppplicationHandlers()
            ' Stays Nothing unless the custom sub-entity branch actually adds an item, so the
            ' later checks and EventAfterNew can see whether anything was created.
            Dim EntitySub As CustomSubEntityGallanex = Nothing

            ' Nothing exists yet, so the item and current-record slots get empty strings. The
            ' name, manager, binding source, grid and preferences are passed so that
            ' EventBeforeNew handlers can inspect the view before deciding to cancel.
            Dim e As New CustomEntityItemEventArgs("", "", Me.EntityName, Me.EntityManager, Me.EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)

            ' The sender is Nothing because there is no entity before creation.
            RaiseEvent EventBeforeNew(Nothing, e)

            If Not e.Cancel Then
                ' Host tables are created by the host application or by local helpers and end
                ' here. Only DataSubEntities goes on to parent lookup, edit-mode choice and
                ' EventAfterNew.
                Select Case Me.HostTableName
                    Case ACTData.ACTTableName.Contact
                        HostApplication.UIContactManager.CreateContact()

                    Case ACTData.ACTTableName.Company
                        Me.HostApplication.UICompanyManager.CreateCompany()

                    Case ACTData.ACTTableName.Group
                        Me.HostApplication.UIGroupManager.CreateGroup()

                    Case ACTData.ACTTableName.Opportunity
                        OpportunityCreate()

                    Case ACTData.ACTTableName.Activities
                        ' New activities always open the host scheduler preset to the standard
                        ' Event activity type.
                        Me.HostApplication.UIActivityManager.ScheduleNewActivity(Me.HostFramework.Activities.GetActivityType(Act.Framework.Activities.StandardActivityType.Event))

                    Case ACTData.ACTTableName.History
                        HistoryCreate()

                    Case ACTData.ACTTableName.Note
                        NoteCreate()

                    Case ACTData.ACTTableName.DataSubEntities
                        ' A parent that is still new is committed before children are added, so
                        ' the new item can be linked to a stored record. Every current parent kind
                        ' is checked, not only the one the view shows. An exception during these
                        ' saves is caught here, and the parent lookup below still runs.
                        Try
                            If Not Me.HostApplication Is Nothing Then
                                If Not Me.HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                    If CType(Me.HostApplication.ApplicationState.CurrentContact, Act.Framework.MutableEntities.MutableEntity).IsNew Then 'commit an new contact before adding children
                                        CType(Me.HostApplication.ApplicationState.CurrentContact, Act.Framework.MutableEntities.MutableEntity).Update()
                                    End If
                                End If
                                If Not Me.HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                    If CType(Me.HostApplication.ApplicationState.CurrentCompany, Act.Framework.MutableEntities.MutableEntity).IsNew Then 'commit an new contact before adding children
                                        CType(Me.HostApplication.ApplicationState.CurrentCompany, Act.Framework.MutableEntities.MutableEntity).Update()
                                    End If
                                End If

                                If Not Me.HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                    If CType(Me.HostApplication.ApplicationState.CurrentGroup, Act.Framework.MutableEntities.MutableEntity).IsNew Then 'commit an new contact before adding children
                                        CType(Me.HostApplication.ApplicationState.CurrentGroup, Act.Framework.MutableEntities.MutableEntity).Update()
                                    End If
                                End If
                                If Not Me.HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                                    If CType(Me.HostApplication.ApplicationState.CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).IsNew Then 'commit an new contact before adding children
                                        Me.HostApplication.ApplicationState.CurrentOpportunity.Update()
                                    End If
                                End If

                            End If


                        Catch ex As Exception

                        End Try
                        ' These four lists are the parents the new item will be linked to. Each
                        ' stays Nothing unless a branch below fills it, and all four are passed
                        ' together to SubEntityItemAddToBindingSource.
                        Dim EntityContacts As Act.Framework.Contacts.ContactList = Nothing
                        Dim EntityCompanies As Act.Framework.Companies.CompanyList = Nothing
                        Dim EntityGroups As Act.Framework.Groups.GroupList = Nothing
                        Dim EntityOpportunity As Act.Framework.Opportunities.OpportunityList = Nothing
                        If Not Me.HostApplication Is Nothing Then
                            Select Case EntityViewMode
                                ' In all-notes mode the item is always linked to the current
                                ' user's own contact record, not to any selected record.
                                Case GallanexEnumorators.EntityViewMode.ALLNOTES
                                    EntityContacts = HostFramework.Contacts.GetContactAsContactList _
                                                   ( _
                                                   HostFramework.Contacts.GetMyRecord() _
                                                   )
                                Case GallanexEnumorators.EntityViewMode.TabView
                                    ' In tab view the parent kind comes from the tab mode. A
                                    ' contact or company tab without a current record either
                                    ' aborts or asks the user to choose.
                                    Select Case Me.EntityTabMode
                                        Case GallanexEnumorators.EntityTabMode.Contact
                                            If Not Me.HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                                EntityContacts = HostFramework.Contacts.GetContactAsContactList _
                                                  ( _
                                                  Me.HostApplication.ApplicationState.CurrentContact _
                                                   )

                                                Dim AttachCompanyCriteria As String = String.Empty
                                                ' AttachCompanyOnNew is compared upper-cased, so a
                                                ' stored "all" matches "ALL". "ALL" links every
                                                ' company statically linked to the contact.
                                                ' "CURRENT" links only the company whose ID is in
                                                ' the contact's CompanyID.
                                                AttachCompanyCriteria = Me.Preferences.GetValue("AttachCompanyOnNew")

                                                Select Case AttachCompanyCriteria.ToString.ToUpper
                                                    Case "ALL"
                                                        EntityCompanies = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                                                    Case "CURRENT"
                                                        EntityCompanies = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {Me.HostApplication.ApplicationState.CurrentContact.CompanyID})
                                                    Case Else
                                                        ' Any other stored value is rewritten to "None" and
                                                        ' no companies are linked. For example, "Some" is
                                                        ' saved back as "None" and EntityCompanies stays
                                                        ' Nothing.
                                                        Preferences.SetValue("AttachCompanyOnNew", "None") 'set the value of new if invlaid
                                                End Select
                                            Else
                                                MessageBox.Show("There is no contact selected at this time. Can not add a new item.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                                ' Leaving here still runs the Finally block, so host
                                                ' handlers and the cursor are restored even though
                                                ' nothing was created.
                                                Exit Sub
                                            End If

                                        Case GallanexEnumorators.EntityTabMode.Company
                                            If Not Me.HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                                EntityCompanies = HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompany)

                                            Else

                                                ' With no current company, the user picks one or
                                                ' more companies in a selection dialog. Cancelling
                                                ' the dialog ends SubItemNew without creating
                                                ' anything.
                                                Using Selectform As New frmSelectGroupCompany(HostFramework, EntityName)
                                                    Selectform.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                                                    If Selectform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                                        EntityCompanies = Selectform.SelectedCompanies
                                                    Else
                                                        Exit Sub
                                                    End If
                                                End Using


                                            End If

                                        Case GallanexEnumorators.EntityTabMode.Group
                                            If Not Me.HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                                EntityGroups = HostFramework.Groups.GetGroupAsGroupList _
                                                ( _
                                                Me.HostApplication.ApplicationState.CurrentGroup _
                                                )
                                            Else
                                                ' The group tab works the same way as the company
                                                ' tab: it uses the current group or a dialog choice,
                                                ' and a cancelled dialog aborts creation.
                                                Using Selectform As New frmSelectGroupCompany(HostFramework, EntityName)
                                                    Selectform.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups

                                                    If Selectform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                                        EntityGroups = Selectform.SelectedGroups
                                                    Else
                                                        Exit Sub
                                                    End If
                                                End Using
                                            End If
                                        Case GallanexEnumorators.EntityTabMode.opportunity
                                            ' The opportunity tab takes the current opportunity
                                            ' straight from application state without a selection
                                            ' dialog.
                                            EntityOpportunity = HostFramework.Opportunities.GetOpportunityAsOpportunityList _
                                            (  _
                                            Me.HostApplication.ApplicationState.CurrentOpportunity _
                                             )
                                            Dim AttachContactsCriteria As String = String.Empty
                                            AttachContactsCriteria = Me.Preferences.GetValue("AttachOpportunityContacts")

                                            ' Contacts are added only when
                                            ' AttachOpportunityContacts reads "ATTACHED" in any
                                            ' letter case; any other value is reset to "None".
                                            Select Case AttachContactsCriteria.ToString.ToUpper
                                                Case "ATTACHED"
                                                    ' The list was built from a single opportunity, so
                                                    ' index 0 is that opportunity. Its contacts become
                                                    ' the contact links of the new item.
                                                    EntityContacts = EntityOpportunity.Item(0).GetContacts(Nothing)
                                                Case Else
                                                    Preferences.SetValue("AttachOpportunityContacts", "None") 'set the value of new if invlaid
                                            End Select
                                    End Select


                                Case GallanexEnumorators.EntityViewMode.ListView
                                    ' In list view the possible parents come from the managed
                                    ' entity's ParentEntity value. This is tested as bit flags, so
                                    ' one entity can allow several parent kinds.
                                    Dim tabEntityType As Act.Framework.CustomEntities.ParentEntity = CType(Me.EntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)).ManagedEntity.ParentEntity

                                    ' Parents are tried in a fixed order: contact, then company,
                                    ' then group, then opportunity. For example, with Contact and
                                    ' Company flags and a current contact, the contact list is
                                    ' filled and the company branch below is skipped.
                                    If (tabEntityType And Act.Framework.CustomEntities.ParentEntity.Contact) = Act.Framework.CustomEntities.ParentEntity.Contact Then
                                        If Not Me.HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                            EntityContacts = HostFramework.Contacts.GetContactAsContactList _
                                            ( _
                                            Me.HostApplication.ApplicationState.CurrentContact _
                                            )
                                            Dim AttachCompanyCriteria As String = String.Empty
                                            AttachCompanyCriteria = Me.Preferences.GetValue("AttachCompanyOnNew")

                                            Select Case AttachCompanyCriteria.ToString.ToUpper
                                                Case "ALL"
                                                    EntityCompanies = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                                                Case "CURRENT"
                                                    EntityCompanies = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {Me.HostApplication.ApplicationState.CurrentContact.CompanyID})
                                                Case Else
                                                    Preferences.SetValue("AttachCompanyOnNew", "None") 'set the value of new if invlaid
                                            End Select
                                        End If
                                    End If
                                    ' A company is tried only when no contact list was found. When
                                    ' a contact was found, the only company links are those from
                                    ' AttachCompanyOnNew.
                                    If EntityContacts Is Nothing Then
                                        If (tabEntityType And Act.Framework.CustomEntities.ParentEntity.Company) = Act.Framework.CustomEntities.ParentEntity.Company Then
                                            If Not Me.HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                                EntityCompanies = HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompany)

                                            Else

                                                Using Selectform As New frmSelectGroupCompany(HostFramework, EntityName)
                                                    Selectform.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                                                    ' Unlike tab view, cancelling the dialog here does
                                                    ' not abort creation. The list stays Nothing and the
                                                    ' next parent kind is tried.
                                                    If Selectform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                                        EntityCompanies = Selectform.SelectedCompanies
                                                    End If
                                                End Using


                                            End If
                                        End If
                                        ' A group is considered only when neither contacts nor
                                        ' companies were found.
                                        If EntityCompanies Is Nothing Then
                                            If (tabEntityType And Act.Framework.CustomEntities.ParentEntity.Group) = Act.Framework.CustomEntities.ParentEntity.Group Then
                                                If Not Me.HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                                    EntityGroups = HostFramework.Groups.GetGroupAsGroupList _
                                                    ( _
                                                    Me.HostApplication.ApplicationState.CurrentGroup _
                                                    )
                                                Else
                                                    Using Selectform As New frmSelectGroupCompany(HostFramework, EntityName)
                                                        Selectform.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups

                                                        If Selectform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                                            EntityGroups = Selectform.SelectedGroups

                                                        End If
                                                    End Using
                                                End If
                                            End If
                                            ' An opportunity is the last option and is used only
                                            ' if one is current; no dialog is shown for it.
                                            If EntityGroups Is Nothing Then
                                                If (tabEntityType And Act.Framework.CustomEntities.ParentEntity.Opportunity) = Act.Framework.CustomEntities.ParentEntity.Opportunity Then

                                                    If Not Me.HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                                                        EntityOpportunity = HostFramework.Opportunities.GetOpportunityAsOpportunityList _
                                                        ( _
                                                         Me.HostApplication.ApplicationState.CurrentOpportunity _
                                                         )
                                                    End If

                                                End If
                                            End If
                                        End If

                                    End If
                                    ' At least one contact, company, group or opportunity list is
                                    ' needed to link the new item; otherwise the user is told and
                                    ' nothing is created.
                                    If EntityContacts Is Nothing And EntityCompanies Is Nothing And EntityGroups Is Nothing And EntityOpportunity Is Nothing Then
                                        MessageBox.Show("There is no contact, company, group or opportunity selected at this time. Can not add a new item.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If

                            End Select
                        Else
                            ' Without a host application there is no current record, so the new
                            ' item is linked to the user's own contact record.
                            EntityContacts = HostFramework.Contacts.GetContactAsContactList _
                         ( _
                         HostFramework.Contacts.GetMyRecord() _
                          )
                        End If
                        ' The edit mode is read from the preference that matches the view mode:
                        ' "SINGLE" gives 0, "MULTIPLE" gives 1, "DETAILS" gives 2, and any other
                        ' value or view mode gives 0.
                        Dim intEditMode As Integer = 0
                        Select Case Me.EntityViewMode
                            Case GallanexEnumorators.EntityViewMode.TabView
                                Select Case Preferences.GetValue("SubEntity.DetailsView.EditMode")
                                    Case "SINGLE"
                                        intEditMode = 0
                                    Case "MULTIPLE"
                                        intEditMode = 1
                                    Case "DETAILS"
                                        intEditMode = 2
                                    Case Else
                                        intEditMode = 0

                                End Select

                            Case GallanexEnumorators.EntityViewMode.ListView
                                Select Case Preferences.GetValue("SubEntity.ListView.EditMode")
                                    Case "SINGLE"
                                        intEditMode = 0
                                    Case "MULTIPLE"
                                        intEditMode = 1
                                    Case "DETAILS"
                                        intEditMode = 2
                                    Case Else
                                        intEditMode = 0
                                End Select

                            Case Else
                                intEditMode = 0
                        End Select

                        ' Mode 2 adds the item with no edit form (form Nothing, flag False). The
                        ' item is therefore saved at once below, and the grid leaves split screen.
                        Select Case intEditMode
                            Case 2
                                EntitySub = CustomSubEntity.SubEntityItemAddToBindingSource _
                         ( _
                             Me.HostApplication, _
                        Me.HostFramework, _
                    Me.EntityViewMode, _
                    Me.EntityTabMode, _
                     Me.EntityName, _
                    EntityManager, _
                    EntityBindingSource, _
                    Nothing, _
                    Nothing, _
                    Me.usrGridExGeneric.GridEX, _
                    EntityContacts, _
                    EntityCompanies, _
                    EntityGroups, _
                    EntityOpportunity, _
                    Me.PreferencesEntity, _
                    Me.Preferences, _
                    PreferencesEntity.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName, _
                    String.Empty, _
                      String.Empty, _
                      Nothing, False)

                                If Not EntitySub Is Nothing Then
                                    CType(EntitySub, Act.Framework.MutableEntities.MutableEntity).Update() 'added since ther is no prompt for save 
                                    RefreshList()
                                    ' The grid and details position move to the created item, so
                                    ' the user sees the new row selected.
                                    SplitContainerSetRecordPosition(EntitySub)
                                End If 'If EntitySub Is Nothing Then
                                If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.SPlitScreen Then
                                    SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.GridViewOnly, False)
                                End If ' to show detail form after cancel
                            ' Modes 0 and 1 add the item through an edit form. The existing form
                            ' is reused if it is still open; otherwise a new form is created for
                            ' the custom table.
                            Case Else
                                If Not frmSubEntityItemEditGallanex Is Nothing Then
                                Else
                                    frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, EntityViewMode, EntityTabMode, Me.EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, usrGridExGeneric.GridEX, PreferencesEntity, Me.Preferences, PreferencesEntity.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName)
                                End If
                                ' The static EventAddNew is subscribed only while this add call
                                ' runs and is removed in the Finally block. Repeated calls
                                ' therefore never add up extra subscriptions on the shared event.
                                AddHandler Gallanex.Common.Classes.CustomSubEntity.EventAddNew, AddressOf CustomSubEntity_EventAddNew
                                Try

                                    EntitySub = CustomSubEntity.SubEntityItemAddToBindingSource _
                             ( _
                             Me.HostApplication, _
                        Me.HostFramework, _
                        Me.EntityViewMode, _
                        Me.EntityTabMode, Me.EntityName, _
                        EntityManager, _
                        EntityBindingSource, _
                        Nothing, _
                        Nothing, _
                        Me.usrGridExGeneric.GridEX, _
                        EntityContacts, _
                        EntityCompanies, _
                        EntityGroups, _
                        EntityOpportunity, _
                        Me.PreferencesEntity, _
                        Me.Preferences, _
                        PreferencesEntity.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName, _
                           String.Empty, _
                           String.Empty, _
                          frmSubEntityItemEditGallanex, True)
                                    If Not EntitySub Is Nothing Then

                                        RefreshList()
                                        SplitContainerSetRecordPosition(EntitySub)

                                        ' After the refresh, the grid row is set to the binding
                                        ' source position so the highlighted row matches the new
                                        ' item.
                                        Me.usrGridExGeneric.GridEX.Row = EntityBindingSource.Position

                                    End If
                                    If frmSubEntityItemEditGallanex.DialogResult = Windows.Forms.DialogResult.None Then 'The form has been closed
                                        frmSubEntityItemEditGallanex.UnBindControls() ' Ensure that no more controls remain bound to the EntityBindingSource
                                        frmSubEntityItemEditGallanex.ClearEntityBindingSource() ' Ensure that the EntityBindingSource is fully removed from the form
                                        ' Once the form is disposed and the field cleared, the
                                        ' next create or edit builds a new form. If the form is
                                        ' still open with a result, it is kept for reuse.
                                        frmSubEntityItemEditGallanex.Dispose()
                                        frmSubEntityItemEditGallanex = Nothing
                                    End If

                                Finally
                                    RemoveHandler Gallanex.Common.Classes.CustomSubEntity.EventAddNew, AddressOf CustomSubEntity_EventAddNew
                                End Try

                        End Select
                        ' The arguments are rebuilt with the created item and the binding source's
                        ' current record. EventAfterNew fires even when EntitySub is Nothing, so
                        ' handlers must allow for a creation that did not happen.
                        e = New CustomEntityItemEventArgs(EntitySub, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
                        RaiseEvent EventAfterNew(EntitySub, e)
                End Select

            End If
        Catch ex As Act.Framework.PermissionDeniedException
            ' A permission error is shown to the user; every other exception is only logged. The
            ' Finally block runs in both cases.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Catch ex As Exception
            LogError.Write(ex, "SubItemNew")
        Finally
            ' Handlers and cursor are restored on every exit, the cancel exits included.
            AddHostAppplicationHandlers()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Relays the shared CustomSubEntity.EventAddNew as this control's EventNew with the same
    ''' sender and arguments. It is attached only while SubItemNew adds an item through an edit
    ''' form.
    ''' </summary>
    Private Sub CustomSubEntity_EventAddNew(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        RaiseEvent EventNew(sender, e)
    End Sub
    ''' <summary>
    ''' Edits the given contact through the shared contact edit routine. While editing, it detaches
    ''' the host contact-changed refresh and the grid handlers, then reattaches them. It raises
    ''' EventBeforeEdit, EventAfterEdit, and EventAfterSave when the record was actually saved. A
    ''' Nothing contact skips the edit but still refreshes the list.
    ''' </summary>
    Public Sub ContactItemEdit(ByVal cContact As Act.Framework.Contacts.Contact)
        'Only applicapte for aget current entity
        Dim CurrentID As System.Guid
        ' Records whether the handlers were detached, so the error path reattaches only what was
        ' actually removed.
        Dim bHandlersRemoved As Boolean = False

        Try
            Cursor.Current = Cursors.WaitCursor
            If EntityBindingSource.Count = 0 Then

            End If

            If Not cContact Is Nothing Then


                ' The contact-changed handler is detached only when the host is of the Impact
                ' type, which matches the reattach logic below.
                If HostApplicationType = GallanexEnumorators.HostApplicationType.Impact Then
                    RemoveHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                End If
                GridEXRemoveHandlers()
                bHandlersRemoved = True

                Dim e As New CustomEntityItemEventArgs(cContact, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
                RaiseEvent EventBeforeEdit(cContact, e)
                ' The editing flag is set before the cancel check, so it is set even when a
                ' subscriber cancels the edit.
                EditingActive = True
                If Not e.Cancel Then

                    Dim intEditMode As Integer = 0
                    Select Case Me.EntityViewMode
                        Case GallanexEnumorators.EntityViewMode.TabView
                            Select Case Preferences.GetValue("SubEntity.DetailsView.EditMode")
                                Case "SINGLE"
                                    intEditMode = 0
                                Case "MULTIPLE"
                                    intEditMode = 1
                                Case "DETAILS"
                                    intEditMode = 2
                                Case Else
                                    intEditMode = 0

                            End Select

                        Case GallanexEnumorators.EntityViewMode.ListView
                            Select Case Preferences.GetValue("SubEntity.ListView.EditMode")
                                Case "SINGLE"
                                    intEditMode = 0
                                Case "MULTIPLE"
                                    intEditMode = 1
                                Case "DETAILS"
                                    intEditMode = 2
                                Case Else
                                    intEditMode = 0
                            End Select

                        Case Else
                            intEditMode = 0
                    End Select

                    ' Mode 2 only switches split screen to grid-only and mode 1 does nothing. The
                    ' contact edit form is used only for mode 0 and unknown modes.
                    Select Case intEditMode
                        Case 2  'Detail Edit Mode
                            If Me.SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.SPlitScreen Then
                                Me.SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.GridViewOnly, False)
                            End If
                        Case 1

                        Case Else
                            If frmSubEntityItemEditGallanex Is Nothing Then
                                ' The form is built with the view's own host table name and reused
                                ' if it already exists.
                                frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, HostTableName, EntityViewMode, EntityTabMode, Me.EntityManager, EntityBindingSource, Nothing, Nothing, Nothing, usrGridExGeneric.GridEX, PreferencesEntity, Me.Preferences, PreferencesEntity.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName)
                            End If

                            'Note get modified date prior to modifiction then after.
                            Dim LastModifiedDate As DateTime = CType(cContact, Act.Framework.MutableEntities.MutableEntity).LastModified

                            Gallanex.Common.Classes.Contacts.ContactItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, cContact, Nothing, Nothing, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity, Preferences, True, PreferencesEntity.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName, frmSubEntityItemEditGallanex)
                            ' Pending window messages are processed after the edit, so
                            ' form-closing work finishes before the events below read the record.
                            Application.DoEvents()

                            e = New CustomEntityItemEventArgs(cContact, EntityBindingSource.Current, EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
                            RaiseEvent EventAfterEdit(cContact, e)
                            ' EventAfterSave fires only when the last-modified stamp changed. For
                            ' example, opening the contact and closing it without saving leaves
                            ' the stamp the same, so only EventAfterEdit is raised.
                            If LastModifiedDate <> CType(cContact, Act.Framework.MutableEntities.MutableEntity).LastModified Then
                                RaiseEvent EventAfterSave(cContact, e)
                            End If

                            ' Reselects the grid row of the current binding item by its id. If
                            ' that id is Nothing, CurrentID is used instead.
                            Me.SetCustomEntityDataRowByID(If(EntityBindingSource.Current.id, CurrentID), True)
                            ' When the edit routine has cleared the form reference, preferences
                            ' are reloaded so the view picks up any layout or settings changed
                            ' during the edit.
                            If frmSubEntityItemEditGallanex Is Nothing Then
                                LoadPreferences()
                            End If
                    End Select

                End If
                If HostApplicationType = GallanexEnumorators.HostApplicationType.Impact Then
                    ' Removing before adding means the handler is attached exactly once, whether
                    ' or not it was still attached at this point.
                    RemoveHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    AddHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                End If
                GridEXAddHandlers()

            End If
            ' The list is refreshed on every successful pass, including when no contact was given
            ' or the edit was cancelled.
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "ContactItemEdit:Sender")
            ' On error the handlers are reattached with the same remove-then-add pattern, so a
            ' failed edit does not leave the view deaf to contact changes or grid events.
            If bHandlersRemoved Then
                If HostApplicationType = GallanexEnumorators.HostApplicationType.Impact Then
                    RemoveHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    AddHandler Me.HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                End If
                GridEXAddHandlers()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the sub-entity by its ID in the view's entity manager and hands it to the entity
    ''' overload of SubItemEdit. An unknown ID does nothing, and lookup errors are only logged.
    ''' </summary>
    Public Sub SubItemEdit(ByVal EntityID As Guid)
        Try
            Dim EntitySub As CustomSubEntityGallanex = Nothing

            EntitySub = CustomSubEntity.GetCustomSubEntityByGuid(EntityID, EntityManager)
            If Not EntitySub Is Nothing Then

                SubItemEdit(EntitySub)
            End If
        Catch ex As Exception
            LogError.Write(ex, "SubItemEdit")

        End Try


    End Sub
    ''' <summary>
    ''' Runs when one of the edit forms kept in aryfrmSubEntityItem closes. It reports the edit
    ''' through EventAfterEdit, removes the form from that list and refreshes the grid.
    ''' </summary>
    Private Sub frmSubEntityItemEdit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            Dim frm As frmSubEntityItemEditGallanex = CType(sender, frmSubEntityItemEditGallanex)

            Dim evAfter As CustomEntityItemEventArgs = Nothing
            ' The arguments are built from the closing form's own entity, binding source, name and
            ' manager, not from this view's fields, because each form may hold a different record.
            evAfter = New CustomEntityItemEventArgs(frm.GetEntityItem(), frm.GetEntityBindingSource.Current, frm.GetEntityName, frm.GetEntityManager, frm.GetEntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
            ' The sender passed to EventAfterEdit is the form's current binding record, not the
            ' form.
            RaiseEvent EventAfterEdit(frm.GetEntityBindingSource.Current, evAfter)
            ' Removing the form from the list means it is no longer counted among the open edit
            ' forms.
            aryfrmSubEntityItem.Remove(sender)



            RefreshList()

        Catch ex As Exception

            LogError.Write(ex, "frmSubEntityItemEdit_FormClosed")
        End Try
    End Sub
#End Region


End Class
