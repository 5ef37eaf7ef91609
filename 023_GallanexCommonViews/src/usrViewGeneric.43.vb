' Part of a grid-based entity view control that creates and edits host records and custom
' sub-entity items, plus two helpers that give the first and last day of a calendar quarter.
' SubItemNew and ContactItemEdit follow the same pattern. Each detaches host event handlers, then
' picks a path from HostTableName, EntityViewMode or a preference. Each then opens or reuses the
' edit form kept in the frmSubEntityItemEditGallanex field, and finally reattaches the handlers
' and refreshes the list. Before a new sub-entity item is made, any unsaved current contact,
' company, group or opportunity is saved, and parent lists are gathered from the current view and
' preferences before the item is added to EntityBindingSource. The FormClosed handler removes a
' closed edit form from aryfrmSubEntityItem and reloads the list.
Imports Gallanex.Common.Utilities.StringUtils
Imports Gallanex.Common.Utilities.UIUtils
Imports Gallanex.Common.Utilities.TimeUtils
Imports Act.Framework
Imports Act.UI
Imports Act
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.History
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports Act.Framework.Contacts.Secondary
Imports Act.Framework.Custom
Imports Gallanex.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.WebService
Imports DevExpress.LookAndFeel
Imports Gallanex.Common.UI

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "EntityView"

#End Region
#Region "IEntityView"

#Region "Sub Entity"

#End Region
#Region "Class Common Data"


#Region "Common Class Methods"

    ''' <summary>
    ''' Returns midnight on the first day of the quarter that holds dtmDate, with quarters starting
    ''' in January, April, July and October. The zero-based month is divided by 3 and truncated. For
    ''' 14 Aug: (8 - 1) / 3 = 2.33, Int gives 2, and 2 * 3 + 1 = 7, so the result is 1 Jul of the
    ''' same year.
    ''' </summary>
    Public Function FirstDayInQuarter(ByVal dtmDate As Date) As Date
        Dim sAns As Date
        ' A Date holding only midnight on 1 Jan 0001, which is what an unset Date holds, is
        ' treated as no date, and today is used instead.
        If dtmDate = #12:00:00 AM# Then dtmDate = Now.Date
        ' DateSerial builds a date with no time part, so any time of day on the input is dropped.
        sAns = DateSerial(Microsoft.VisualBasic.DateAndTime.Year(dtmDate), (Int((Month(dtmDate) - 1) / 3) * 3) + 1, 1)
        FirstDayInQuarter = sAns
    End Function
    ''' <summary>
    ''' Returns the last day of the quarter by asking DateSerial for day 0 of the month after the
    ''' quarter, which DateSerial rolls back to the last day of the quarter's final month. For 14
    ''' Aug: 2 * 3 + 4 = 10, and day 0 of October is 30 Sep. For 20 Nov: 3 * 3 + 4 = 13, DateSerial
    ''' carries month 13 into January of the next year, and day 0 of that month is 31 Dec.
    ''' </summary>
    Public Function LastDayInQuarter(ByVal dtmDate As Date) As Date
        Dim sAns As Date
        ' Same rule as in FirstDayInQuarter: an unset Date means today.
        If dtmDate = #12:00:00 AM# Then dtmDate = Now.Date
        sAns = DateSerial(Microsoft.VisualBasic.DateAndTime.Year(dtmDate), (Int((Month(dtmDate) - 1) / 3) * 3) + 4, 0)
        LastDayInQuarter = sAns
    End Function


#Region "SubEntityItem"
    Public Sub SubItemSave()
        Try
            Select Case HostTableName
                Case ACTData.ACTTableName.Contacts

                Case ACTData.ACTTableName.Companies

                Case ACTData.ACTTableName.Groups

                Case ACTData.ACTTableName.Opportunities

                Case ACTData.ACTTableName.Activities

                Case ACTData.ACTTableName.History

                Case ACTData.ACTTableName.Notes

            End Select
        Catch ex As System.Exception
            Utilities.LogError.Write(ex, "SubItemSave")

        End Try
    End Sub

#End Region
#Region "SubEntityItem"

    ''' <summary>
    ''' Event-handler form of the save. For custom sub-entities it forces validation of the embedded
    ''' edit control, so values typed into its bound fields are pushed back before the record is
    ''' used. Other table names do nothing here.
    ''' </summary>
    Public Sub SubItemSave(sender As Object, e As EventArgs)
        Try
            ' The cursor in use is kept so that it can be put back as it was, not reset to the
            ' default.
            Dim savecursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            Select Case HostTableName
                Case ACTData.ACTTableName.Contacts

                Case ACTData.ACTTableName.SubEntities
                    If usrSubEntityItemEditGallanex IsNot Nothing Then
                        ' Validation is skipped when the binding source has no current row,
                        ' because there is no record to take the edits.
                        If Me.EntityBindingSource.Current IsNot Nothing Then
                            ' ContainerControl.Validate raises the validation events of the
                            ' control that last had focus inside the container, and data-bound
                            ' values are written to their source during that step.
                            Dim xx = DirectCast(usrSubEntityItemEditGallanex, ContainerControl)
                            xx.Validate()
                        End If
                    End If
            End Select
            Cursor.Current = savecursor
        Catch ex As System.Exception
            LogError.Write(ex, "SubItemSave:Sender")

        End Try
    End Sub


#End Region
#Region "SubEntityItem"
    ''' <summary>
    ''' Creates a new record of the kind this view shows. Contacts, companies and groups use the
    ''' host's own create commands, and other host kinds go to local create helpers. Custom
    ''' sub-entities get their parent records collected first and are then added through the edit
    ''' form. A PermissionDeniedException is shown to the user and any other error is logged. On
    ''' every exit the host handlers are reattached and the cursor returns to the default.
    ''' </summary>
    Public Sub SubItemNew()
        ' Set only after the handlers have really been removed, so the Finally block never adds
        ' handlers that were not taken off. Adding them in that case would attach them twice.
        Dim bHandlersRemoved As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The entity list array is refreshed before anything is created, except for
            ' opportunities.
            If HostTableName <> ACTData.ACTTableName.Opportunities Then
                RefreshEntityListArray()
            End If
            ' Host application handlers are removed while the record is created, and they are
            ' added back when the method ends.
            RemoveHostAppplicationHandlers()
            bHandlersRemoved = True
            ' Stays Nothing unless the sub-entity path below fills it.
            Dim oSubEntityItem As CustomSubEntityGallanex = Nothing
            Select Case HostTableName


                Case ACTData.ACTTableName.Contacts

                    Me.HostApplication.UIContactManager.CreateContact()


                Case ACTData.ACTTableName.SecondaryContacts
                    SecondaryContactCreate()
                Case ACTData.ACTTableName.Companies
                    Me.HostApplication.UICompanyManager.CreateCompany()
                Case ACTData.ACTTableName.Groups
                    Me.HostApplication.UIGroupManager.CreateGroup()

                Case ACTData.ACTTableName.Opportunities
                    OpportunityCreate()
                Case ACTData.ACTTableName.Activities
                    ActivityCreate()
                Case ACTData.ACTTableName.History
                    HistoryCreate()
                Case ACTData.ACTTableName.Notes
                    NoteCreate()
                Case ACTData.ACTTableName.Document
                    DocumentAttach()
                Case ACTData.ACTTableName.SubEntities
                    ' Any unsaved current contact, company, group or opportunity is saved first,
                    ' so the new item can be linked to a record that already exists. A failure in
                    ' any of these saves is ignored and creation goes on.
                    Try
                        If Me.HostApplication IsNot Nothing Then
                            If Me.HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                If Me.HostApplication.ApplicationState.CurrentContact.IsNew = True Then
                                    Me.HostApplication.ApplicationState.CurrentContact.Update()
                                End If
                            End If
                            If Me.HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                If Me.HostApplication.ApplicationState.CurrentCompany.IsNew = True Then
                                    Me.HostApplication.ApplicationState.CurrentCompany.Update()
                                End If
                            End If
                            If Me.HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                If Me.HostApplication.ApplicationState.CurrentGroup.IsNew = True Then
                                    Me.HostApplication.ApplicationState.CurrentGroup.Update()
                                End If
                            End If
                            If Me.HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                If Me.HostApplication.ApplicationState.CurrentOpportunity.IsNew = True Then
                                    Me.HostApplication.ApplicationState.CurrentOpportunity.Update()
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        'do not update current contact if exists and is new
                    End Try

                    ' Parent lists for the new item. Which of them get filled depends on
                    ' EntityViewMode, and a list left Nothing means no parent of that kind.
                    Dim oContactList As ContactList = Nothing
                    Dim oCompanyList As CompanyList = Nothing
                    Dim oGroupList As GroupList = Nothing
                    Dim oOpportunityList As OpportunityList = Nothing
                    If Me.HostApplication IsNot Nothing Then
                        Select Case EntityViewMode
                            Case GallanexEnumorators.EntityViewMode.MyRecord
                                ' MyRecord mode links the item to the contact returned by
                                ' GetMyRecord.
                                oContactList = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord)
                            Case GallanexEnumorators.EntityViewMode.Custom
                                ' Custom mode decides by the type name of the host view now shown.
                                ' An unrecognised view name leaves every list Nothing.
                                Select Case HostApplication.CurrentViewName
                                    Case "Act.UI.IContactDetailView"
                                        oContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                                        Dim sAttachCompanyOnNewPref As String = String.Empty
                                        ' AttachCompanyOnNew decides which companies go with the
                                        ' contact. ALL takes the companies
                                        ' GetCompaniesByStaticContact returns for it, and CURRENT
                                        ' takes only the company in the contact's CompanyID. The
                                        ' value is upper-cased first, so "all" or "Current" match
                                        ' too. Any other value is written back as None and no
                                        ' company is attached.
                                        sAttachCompanyOnNewPref = Preferences.GetValue("AttachCompanyOnNew")
                                        Select Case sAttachCompanyOnNewPref.ToString.ToUpper
                                            Case "ALL"
                                                oCompanyList = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                                            Case "CURRENT"
                                                ' CURRENT builds a one-element ID array from the
                                                ' contact's CompanyID.
                                                oCompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID})
                                            Case Else
                                                Preferences.SetValue("AttachCompanyOnNew", "None")
                                        End Select
                                    Case "Act.UI.ICompanyDetailView"
                                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                            oCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                                        Else
                                            ' With no current company the user picks companies in
                                            ' a dialog. Cancelling leaves the whole method, and
                                            ' the Finally block still reattaches the host
                                            ' handlers.
                                            Using frmselect As New frmSelectGroupCompany(HostFramework, EntityName)
                                                frmselect.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                                                Dim res As DialogResult = frmselect.ShowDialog()
                                                If res = Windows.Forms.DialogResult.OK Then
                                                    oCompanyList = frmselect.SelectedCompanies
                                                Else
                                                    Exit Sub
                                                End If
                                            End Using
                                        End If
                                    Case "Act.UI.IGroupDetailView"
                                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                            oGroupList = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                                        Else
                                            ' Same rule for groups: use the current group, or else
                                            ' ask in a dialog whose cancel ends the method.
                                            Using frmselect As New frmSelectGroupCompany(HostFramework, EntityName)
                                                frmselect.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
                                                Dim res As DialogResult = frmselect.ShowDialog()
                                                If res = Windows.Forms.DialogResult.OK Then
                                                    oGroupList = frmselect.SelectedGroups
                                                Else
                                                    Exit Sub
                                                End If
                                            End Using
                                        End If

                                    Case "Act.UI.IOpportunityDetailView"
                                        oOpportunityList = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)

                                        Dim sAttachOpportunityContactsPref As String = String.Empty
                                        ' When AttachOpportunityContacts is ATTACHED in any letter
                                        ' case, the contacts of the opportunity are attached as
                                        ' well. Any other value is reset to None.
                                        sAttachOpportunityContactsPref = Preferences.GetValue("AttachOpportunityContacts")
                                        Select Case sAttachOpportunityContactsPref.ToString.ToUpper
                                            Case "ATTACHED"
                                                ' Item(0) is the current opportunity that was put
                                                ' into the list just above.
                                                oContactList = oOpportunityList.Item(0).GetContacts(Nothing)
                                            Case Else
                                                Preferences.SetValue("AttachOpportunityContacts", "None")
                                        End Select
                                    Case Else

                                End Select
                            Case GallanexEnumorators.EntityViewMode.Standard
                                ' Standard mode uses the same rules as Custom mode, but it chooses
                                ' by EntityTabMode instead of by view name. The Details tab fills
                                ' no list.
                                Select Case EntityTabMode
                                    Case GallanexEnumorators.EntityTabMode.Contact
                                        ' Same contact and company rules as the contact detail
                                        ' view in Custom mode.
                                        oContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                                        Dim sAttachCompanyOnNewPref As String = String.Empty
                                        sAttachCompanyOnNewPref = Preferences.GetValue("AttachCompanyOnNew")
                                        Select Case sAttachCompanyOnNewPref.ToString.ToUpper
                                            Case "ALL"
                                                oCompanyList = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                                            Case "CURRENT"
                                                oCompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID})
                                            Case Else
                                                Preferences.SetValue("AttachCompanyOnNew", "None")
                                        End Select
                                    ' The Company and Group tabs use the current record or,
                                    ' failing that, a selection dialog whose cancel ends the
                                    ' method.
                                    Case GallanexEnumorators.EntityTabMode.Company
                                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                            oCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                                        Else
                                            Using frmselect As New frmSelectGroupCompany(HostFramework, EntityName)
                                                frmselect.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                                                Dim res As DialogResult = frmselect.ShowDialog()
                                                If res = Windows.Forms.DialogResult.OK Then
                                                    oCompanyList = frmselect.SelectedCompanies
                                                Else
                                                    Exit Sub
                                                End If
                                            End Using
                                        End If
                                    Case GallanexEnumorators.EntityTabMode.Group
                                        If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                            oGroupList = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                                        Else
                                            Using frmselect As New frmSelectGroupCompany(HostFramework, EntityName)
                                                frmselect.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
                                                Dim res As DialogResult = frmselect.ShowDialog()
                                                If res = Windows.Forms.DialogResult.OK Then
                                                    oGroupList = frmselect.SelectedGroups
                                                Else
                                                    Exit Sub
                                                End If
                                            End Using
                                        End If

                                    ' Same opportunity and contact rules as the opportunity detail
                                    ' view in Custom mode.
                                    Case GallanexEnumorators.EntityTabMode.Opportunities
                                        oOpportunityList = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)

                                        Dim sAttachOpportunityContactsPref As String = String.Empty
                                        sAttachOpportunityContactsPref = Preferences.GetValue("AttachOpportunityContacts")
                                        Select Case sAttachOpportunityContactsPref.ToString.ToUpper
                                            Case "ATTACHED"
                                                oContactList = oOpportunityList.Item(0).GetContacts(Nothing)
                                            Case Else
                                                Preferences.SetValue("AttachOpportunityContacts", "None")
                                        End Select
                                    Case GallanexEnumorators.EntityTabMode.Details

                                End Select
                            Case GallanexEnumorators.EntityViewMode.SubEntity
                                ' SubEntity mode reads the parent kinds allowed for the managed
                                ' entity as bit flags and tries them in a fixed order: contact,
                                ' company, group, then opportunity. A later kind is tried only
                                ' while the earlier list is still Nothing. For example, with the
                                ' Contact and Company flags set and a contact current, the company
                                ' step is skipped and only the preference decides which companies
                                ' are attached.
                                Dim aParent As ParentEntity = Me.EntityManager.ManagedEntity.ParentEntity
                                ' The bitwise And tests one flag whatever other flags are set.
                                If (aParent And ParentEntity.Contact) = ParentEntity.Contact Then
                                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                        oContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                                        Dim sAttachCompanyOnNewPref As String = String.Empty
                                        sAttachCompanyOnNewPref = Preferences.GetValue("AttachCompanyOnNew")
                                        Select Case sAttachCompanyOnNewPref.ToString.ToUpper
                                            Case "ALL"
                                                oCompanyList = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing)
                                            Case "CURRENT"
                                                oCompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, New Guid() {HostApplication.ApplicationState.CurrentContact.CompanyID})
                                            Case Else
                                                Preferences.SetValue("AttachCompanyOnNew", "None")
                                        End Select
                                    End If
                                End If
                                ' Reached when the Contact flag is not set or when no contact is
                                ' current.
                                If oContactList Is Nothing Then
                                    If (aParent And ParentEntity.Company) = ParentEntity.Company Then
                                        If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                            oCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                                        Else
                                            ' Unlike the Standard and Custom paths, cancelling
                                            ' this dialog does not leave the method. The list
                                            ' stays Nothing and the next parent kind is tried.
                                            Using frmselect As New frmSelectGroupCompany(HostFramework, EntityName)
                                                frmselect.SelectedEntityType = frmSelectGroupCompany.EntityType.Companies
                                                Dim res As DialogResult = frmselect.ShowDialog()
                                                If res = Windows.Forms.DialogResult.OK Then
                                                    oCompanyList = frmselect.SelectedCompanies
                                                End If
                                            End Using
                                        End If
                                    End If
                                    ' Groups are tried only when no company list was found, which
                                    ' includes a cancelled company dialog.
                                    If oCompanyList Is Nothing Then
                                        If (aParent And ParentEntity.Group) = ParentEntity.Group Then
                                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                                oGroupList = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                                            Else
                                                Using frmselect As New frmSelectGroupCompany(HostFramework, EntityName)
                                                    frmselect.SelectedEntityType = frmSelectGroupCompany.EntityType.Groups
                                                    Dim res As DialogResult = frmselect.ShowDialog()
                                                    If res = Windows.Forms.DialogResult.OK Then
                                                        oGroupList = frmselect.SelectedGroups
                                                    End If
                                                End Using
                                            End If
                                        End If
                                        ' Opportunity is the last choice. It takes only the
                                        ' current opportunity and offers no dialog.
                                        If oGroupList Is Nothing Then
                                            If (aParent And ParentEntity.Opportunity) = ParentEntity.Opportunity Then
                                                If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                                    oOpportunityList = HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' With no parent of any kind the user is warned and creation
                                ' stops. For example, this happens when only the Opportunity flag
                                ' is set and no opportunity is current.
                                If oContactList Is Nothing And oCompanyList Is Nothing And oGroupList Is Nothing And oOpportunityList Is Nothing Then
                                    MessageBox.Show("There is no contact, company, group or opportunity selected at this time. Can not add a new item.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                    Exit Sub
                                End If
                            Case Else
                        End Select
                    Else
                        ' Without a host application the item is linked to the contact from
                        ' GetMyRecord.
                        oContactList = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord)
                    End If
                    Dim iUseEditMode As Integer = 0
                    Select Case EntityViewMode
                        Case GallanexEnumorators.EntityViewMode.Standard
                            iUseEditMode = 0
                        Case GallanexEnumorators.EntityViewMode.SubEntity
                            iUseEditMode = 0
                        Case Else
                            iUseEditMode = 0
                    End Select
                    Select Case iUseEditMode
                        Case 2
                            ' This path adds the item with no edit form (Nothing and False as the
                            ' last arguments). It saves the item at once with Update, reloads the
                            ' list, moves to the new record and, if the splitter shows only
                            ' details, switches it to the list.
                            oSubEntityItem = Classes.CustomSubEntity.SubEntityItemAddToBindingSource(
                                                HostApplication,
                                                HostFramework,
                                                EntityViewMode,
                                                EntityTabMode,
                                               EntityName,
                                                EntityManager,
                                                EntityBindingSource,
                                                Nothing,
                                                Nothing,
                                                usrGridExGeneric.GridEX,
                                                oContactList,
                                                oCompanyList,
                                                oGroupList,
                                                oOpportunityList,
                                                PreferencesEntity,
                                                Preferences,
                                                PreferencesEntity.PreferenceFolderShared & CurrentDetailsLayoutFileName,
                                                String.Empty,
                                                String.Empty,
                            Nothing, False)
                            If oSubEntityItem IsNot Nothing Then
                                oSubEntityItem.Update()
                                RefreshList()

                                SplitContainerSetRecordPosition(oSubEntityItem)
                            End If
                            If Me.SplitContainerGetViewMode = GallanexEnumorators.SplitterMode.Details Then
                                Me.SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.List, False)
                            End If

                        Case Else
                            Dim bCreateItem As Boolean = False
                            ' The edit form in frmSubEntityItemEditGallanex is kept between calls
                            ' and reused. A new one is built only when none exists or the old one
                            ' has been disposed.
                            If frmSubEntityItemEditGallanex Is Nothing Then
                                bCreateItem = True
                            Else
                                If frmSubEntityItemEditGallanex.IsDisposed Then
                                    bCreateItem = True
                                End If
                            End If
                            If bCreateItem = True Then
                                ' The form gets the SubEntities table name, this view's
                                ' EntityManager, EntityBindingSource, grid and preferences, and
                                ' the path of the shared details layout file.
                                frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(
                                    HostApplication,
                                    HostFramework,
                                    ACTData.ACTTableName.SubEntities,
                                    EntityViewMode,
                                    EntityTabMode,
                                    EntityManager,
                                    EntityBindingSource,
                                    Nothing,
                                    Nothing,
                                    Nothing,
                                    usrGridExGeneric.GridEX,
                                    PreferencesEntity, Preferences, Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName)
                            End If

                            ' Same call as in the Case 2 path, except that the edit form and True
                            ' are passed as the last two arguments. The returned item is then used
                            ' to move the view to the new record.
                            oSubEntityItem = Classes.CustomSubEntity.SubEntityItemAddToBindingSource(
   HostApplication,
   HostFramework,
   EntityViewMode,
   EntityTabMode,
   EntityName,
   EntityManager,
   EntityBindingSource,
   Nothing,
   Nothing,
   usrGridExGeneric.GridEX,
    oContactList,
                                                oCompanyList,
                                                oGroupList,
                                                oOpportunityList,
                                                PreferencesEntity,
                                                Preferences,
                                                PreferencesEntity.PreferenceFolderShared & CurrentDetailsLayoutFileName,
                                                String.Empty, String.Empty,
                           frmSubEntityItemEditGallanex, True)

                            SplitContainerSetRecordPosition(oSubEntityItem)


                            ' A DialogResult still at None means no dialog result was set on the
                            ' form. In that case the form is unbound, its binding source is
                            ' cleared, it is disposed and the field is set to Nothing, so the next
                            ' call builds a fresh form.
                            If frmSubEntityItemEditGallanex.DialogResult = Windows.Forms.DialogResult.None Then
                                frmSubEntityItemEditGallanex.UnBindControls()
                                frmSubEntityItemEditGallanex.ClearEntityBindingSource()
                                frmSubEntityItemEditGallanex.Dispose()
                                frmSubEntityItemEditGallanex = Nothing
                            End If

                            Try
                                ' Moves the grid's current row to the binding source position so
                                ' both point at the same record. Any failure here is ignored.
                                usrGridExGeneric.GridEX.Row = Me.EntityBindingSource.Position
                            Catch ex As Exception

                            End Try
                    End Select
            End Select
        Catch ex As PermissionDeniedException
            ' A denied permission is shown to the user instead of only being logged.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Catch ex As System.Exception
            LogError.Write(ex, "SubItemNew")
        Finally
            ' Handlers come back on every exit, including the early Exit Sub after a cancelled
            ' selection dialog.
            If bHandlersRemoved Then
                AddHostAppplicationHandlers()
            End If
            ' The cursor is set to the default, not to whatever it was before the call.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#End Region
#Region "SubEntityItem"
    ''' <summary>
    ''' Opens a contact for editing. In add-in hosts the CurrentContactChanged handler is detached
    ''' during the edit, so changes of the current contact do not run
    ''' RefreshListDetailsEventHandler, and it is attached again afterwards. The list is refreshed
    ''' at the end even when cContact is Nothing.
    ''' </summary>
    Public Sub ContactItemEdit(ByVal cContact As Contact)
        Dim bHandlerRemoved As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor

            If cContact IsNot Nothing Then

                ' Only add-in hosts detach the handler. bHandlerRemoved tells the error path
                ' whether it has to put the handler back.
                If HostApplicationType = GallanexEnumorators.HostApplicationType.ApplicationAddin Then
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    bHandlerRemoved = True
                End If
                EditingActive = True
                Dim iUseEditMode As Integer = 0
                ' Only the Standard view mode reads the SubEntity.DetailsView.EditMode preference.
                ' SINGLE gives 0, MULTIPLE gives 1, DETAILS gives 2, and any other value gives 0.
                ' Every other view mode always uses 0.
                Select Case EntityViewMode
                    Case GallanexEnumorators.EntityViewMode.Standard
                        If Preferences.GetValue("SubEntity.DetailsView.EditMode") = "SINGLE" Then
                            iUseEditMode = 0
                        ElseIf Preferences.GetValue("SubEntity.DetailsView.EditMode") = "MULTIPLE" Then
                            iUseEditMode = 1
                        ElseIf Preferences.GetValue("SubEntity.DetailsView.EditMode") = "DETAILS" Then
                            iUseEditMode = 2
                        Else
                            iUseEditMode = 0
                        End If
                    Case GallanexEnumorators.EntityViewMode.SubEntity

                        iUseEditMode = 0
                    Case Else
                        iUseEditMode = 0
                End Select
                Select Case iUseEditMode
                    ' Mode 2 edits inside the split container. If the splitter shows only details,
                    ' it is switched to the list.
                    Case 2
                        Dim splitmode As Utilities.GallanexEnumorators.SplitterMode
                        splitmode = Me.SplitContainerGetViewMode
                        If splitmode = GallanexEnumorators.SplitterMode.Details Then
                            Me.SplitContainerSetViewMode(GallanexEnumorators.SplitterMode.List, False)

                        End If

                    Case 1
                        '' Obsolete  - usrSubEntityItemEditGallanex
                    Case Else
                        ' Same reuse rule for the edit form as in SubItemNew, but here the form
                        ' gets this view's own HostTableName instead of the SubEntities table
                        ' name.
                        Dim bCreateItem As Boolean = False
                        If frmSubEntityItemEditGallanex Is Nothing Then
                            bCreateItem = True
                        Else
                            If frmSubEntityItemEditGallanex.IsDisposed Then
                                bCreateItem = True
                            End If
                        End If
                        If bCreateItem = True Then
                            frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(
                                HostApplication,
                                HostFramework,
                                HostTableName,
                                EntityViewMode,
                                EntityTabMode,
                                EntityManager,
                                EntityBindingSource,
                                Nothing,
                                Nothing,
                                Nothing,
                                usrGridExGeneric.GridEX,
                                PreferencesEntity, Preferences, Me.PreferencesEntity.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName)
                        End If
                        Dim dtmModified As Date
                        dtmModified = cContact.LastModified
                        ' The contact edit runs through the shared edit form. DoEvents then lets
                        ' queued window messages run before the current record is read back.
                        Classes.Contacts.ContactItemEdit(HostApplication,
                                                 HostFramework,
                                                 EntityViewMode,
                                                 EntityTabMode,
                                                 cContact,
                                                 Nothing,
                                                 Nothing,
                                                 EntityName,
                                                 EntityManager,
                                                 EntityBindingSource,
                                                 usrGridExGeneric.GridEX,
                                                 PreferencesEntity, Preferences, True,
                                                 PreferencesEntity.PreferenceFolderShared & CurrentDetailsLayoutFileName,
                                                 frmSubEntityItemEditGallanex)
                        System.Windows.Forms.Application.DoEvents()


                        Dim guidEntityID As Guid
                        ' The current item of EntityBindingSource is read late-bound through its
                        ' id member, and that ID is passed to SetCustomEntityDataRowByID. With no
                        ' current item this read throws, and the error path below runs.
                        guidEntityID = EntityBindingSource.Current.id
                        SetCustomEntityDataRowByID(guidEntityID, True)
                        ' Preferences are reloaded only when the form field is Nothing after the
                        ' edit.
                        If frmSubEntityItemEditGallanex Is Nothing Then
                            LoadPreferences()
                        End If
                End Select
                ' Removing twice and then adding once leaves exactly one subscription whether the
                ' handler was attached zero, one or two times, because RemoveHandler on a delegate
                ' that is not attached does nothing.
                If HostApplicationType = GallanexEnumorators.HostApplicationType.ApplicationAddin Then
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                    AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                End If
            End If
            RefreshList()
        Catch ex As System.Exception
            LogError.Write(ex, "ContactItemEdit:Sender")
            ' On error the handler is put back only if this call removed it. The remove before the
            ' add keeps it from being attached twice.
            If bHandlerRemoved Then
                RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            End If
        End Try

    End Sub
#End Region
#Region "SubEntityItem"
    ''' <summary>
    ''' Finds the sub-entity item with this ID through EntityManager and passes it to the
    ''' SubItemEdit overload that takes the item. An ID that finds nothing leaves everything
    ''' unchanged, and lookup errors are logged.
    ''' </summary>
    Public Sub SubItemEdit(ByVal EntityID As System.Guid)
        Try
            Dim CurrentSubItem As CustomSubEntityGallanex = Nothing
            CurrentSubItem = Classes.CustomSubEntity.GetCustomSubEntityByGuid(EntityID, Me.EntityManager)
            If CurrentSubItem IsNot Nothing Then
                Me.SubItemEdit(CurrentSubItem)
            End If
        Catch EX As Exception
            LogError.Write(EX, "SubItemEdit")
        End Try

    End Sub
#End Region
#Region "SubEntityItem"
    ''' <summary>
    ''' Runs when an edit form closes. The form is removed from aryfrmSubEntityItem and the list is
    ''' reloaded so it shows what the form changed. The sender must be a
    ''' frmSubEntityItemEditGallanex; any other type fails the cast, and that error is only logged.
    ''' </summary>
    Private Sub frmSubEntityItemEdit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            Dim aSubEntityItemForm As frmSubEntityItemEditGallanex = DirectCast(sender, frmSubEntityItemEditGallanex)
            Dim E1 As CustomEntityItemEventArgs = Nothing
            E1 = New CustomEntityItemEventArgs(aSubEntityItemForm.GetEntityItem, aSubEntityItemForm.GetEntityBindingSource.Current, aSubEntityItemForm.GetEntityName, aSubEntityItemForm.GetEntityManager, aSubEntityItemForm.GetEntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)
            aryfrmSubEntityItem.Remove(sender)
            RefreshList()
        Catch ex As System.Exception
            LogError.Write(ex, "frmSubEntityItemEdit_FormClosed")

        End Try
    End Sub
#End Region


#End Region
#End Region

#End Region


End Class
