Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Act.Framework
Imports Act.Framework.Events
Imports Act.Framework.Activities
Imports Act.Framework.ActFramework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports DevComponents.DotNetBar
Imports System.Threading
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACT
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.WebService
Imports Act.Framework.Entities
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Gallanex.UI.Designer
Imports System.IO
Imports System.Data
Imports Gallanex.Common.Data
Imports Gallanex.Common.UI
Imports Janus.Windows
Imports Act.Framework.Database
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports Gallanex.Common.Extensions
Imports Gallanex.Common.Code
Imports Act.Shared
Imports Gallanex.Common.ImportEngine
Imports System.Data.OleDb
Imports DevExpress.Utils
Imports DevExpress.Utils.Base
Imports DevExpress.XtraSplashScreen
Imports Gallanex.Common.Dashboards
Imports DevExpress.XtraExport.Helpers
Imports DevExpress.DocumentServices.ServiceModel.DataContracts
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGauges.Core.Model
Imports Gallanex.Common.Views.Controls
Imports DevExpress.Characters
Imports DevExpress.XtraReports.Parameters

' Members of usrViewGeneric that 025's files call and only 023's copy of usrViewGeneric (its usrViewGeneric.57, .62, .63 and .68) declares, joined here
' as they stand there (025's copy holds the rest of the class).
Partial Public Class usrViewGeneric

    ' ---- from 023_GallanexCommonViews/usrViewGeneric.62.vb ----
    ''' <summary>
    ''' Opens the parent of the grid's current row in the sub-entity editor. Activities are
    ''' matched to their project sub-entity, and other records carry the parent's ID and entity
    ''' name in the ParentEntityID and ParentEntityName fields.
    ''' </summary>
    Private Sub OpenParent()
        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            Dim strParentID As String = String.Empty
            Dim strParentName As String = String.Empty
            Dim entMgr As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim ceParent As CustomSubEntityGallanex


            If HostTableName = ACTTableName.Activity Then
                Dim actSelected As Activity = Nothing
                ' GetRow with no argument returns the current row, so only one record is
                ' opened even when several are selected.
                actSelected = GetActivity(usrGridExGeneric.GridEX.GetRow)

                Dim project As CustomSubEntityGallanex = CustomSubEntityRelations.getProjectSubEntity(HostApplication, Me.HostFramework, EntityDataMode, EntityManagerProject, EntityManagerRelation, actSelected)

                If Not project Is Nothing Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Gallanex.Common.Classes.CustomSubEntity.SubEntityItemEdit(HostApplication, Me.HostFramework, Me.EntityViewMode, EntityTabMode, project, Nothing, EntityManagerProject)
                Else
                    MessageBox.Show("This activity is not attached to a " + EntityManagerProject.ManagedEntity.DisplayName, "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                Dim cePrimary As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)
                ' Rows that do not resolve to a sub-entity end here without a message.
                If cePrimary Is Nothing Then Exit Sub

                If CType(Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(cePrimary) Is Nothing = False Then
                    strParentID = (CType(Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(cePrimary)).ToString
                End If

                If CType(Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(cePrimary) Is Nothing = False Then
                    strParentName = CType(CType(Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(cePrimary), String)
                End If

                ' Both values are needed: the name picks the entity manager and the ID finds
                ' the record in it. If either is blank, the user is told there is no parent.
                If strParentID = String.Empty Or strParentName = String.Empty Then
                    MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    entMgr = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, strParentName)
                    ' New Guid throws on a value that is not a GUID, and the Catch below only
                    ' logs it, so the user sees no message. There is also no message when the
                    ' parent record is not found.
                    ceParent = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(strParentID), entMgr)
                    If Not ceParent Is Nothing Then
                        Gallanex.Common.Classes.CustomSubEntity.SubEntityItemEdit(HostApplication, Me.HostFramework, EntityViewMode, EntityTabMode, ceParent, Nothing, entMgr)
                    End If

                End If
            End If
        Catch ex As Exception
            ' Errors are logged and not shown, so the method always returns normally.
            Call LogError.Write(ex, "OpenParent")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the IDs of history rows, either the selected ones or every record row in the
    ''' grid, and returns their linked contacts. Returns Nothing after logging any exception,
    ''' and LookupContacts then reports that no contacts are attached.
    ''' </summary>
    Public ReadOnly Property HistoryLookupContacts(ByVal OnlySelected As Boolean) As ContactList
        Get
            Try
                If OnlySelected = True Then

                    Dim intSelTotal As Integer = 0
                    Dim item As GridEXSelectedItem
                    Dim row As GridEXRow

                    For Each item In usrGridExGeneric.GridEX.SelectedItems
                        'Check if a group row on a sub-group level - if not no items will be selected
                        row = item.GetRow
                        If row.RowType = RowType.Record Then
                            intSelTotal = intSelTotal + 1
                        End If
                    Next

                    ' Two passes over the selection. The first counts only record rows so the
                    ' array can be sized, and the second fills it. Group rows are skipped in
                    ' both passes, so the fill index stays in step with the count.
                    Dim arHistory(intSelTotal) As Guid
                    Dim intRecord As Integer = 0
                    For Each item In usrGridExGeneric.GridEX.SelectedItems
                        row = item.GetRow
                        If row.RowType = RowType.Record Then
                            arHistory(intRecord) = GetHistory(row).ID

                            intRecord = intRecord + 1
                        End If
                    Next

                    HistoryLookupContacts = Gallanex.Common.Classes.Histories.GetContactListByIDs(HostFramework, Nothing, arHistory)

                Else

                    Dim intSelTotal As Integer = 0
                    Dim row As GridEXRow

                    ' With OnlySelected False, every record row the grid reports in RowCount
                    ' is used, whatever is selected.
                    For intCnt As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        row = usrGridExGeneric.GridEX.GetRow(intCnt)
                        If row.RowType = RowType.Record Then
                            intSelTotal = intSelTotal + 1
                        End If
                    Next

                    Dim arHistory(intSelTotal) As Guid
                    Dim intRecord As Integer = 0
                    For intCnt As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        row = usrGridExGeneric.GridEX.GetRow(intCnt)
                        If row.RowType = RowType.Record Then
                            arHistory(intRecord) = GetHistory(row).ID
                            intRecord = intRecord + 1
                        End If
                    Next

                    HistoryLookupContacts = Gallanex.Common.Classes.Histories.GetContactListByIDs(HostFramework, Nothing, arHistory)
                End If
            Catch ex As System.Exception
                Call LogError.Write(ex, "GetContactList:GridEx")
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as HistoryLookupContacts, for note rows. It also returns Nothing after
    ''' logging an exception.
    ''' </summary>
    Public ReadOnly Property NotesLookupContacts(ByVal OnlySelected As Boolean) As ContactList
        Get
            Try
                If OnlySelected = True Then

                    Dim intSelTotal As Integer = 0
                    Dim item As GridEXSelectedItem
                    Dim row As GridEXRow

                    For Each item In usrGridExGeneric.GridEX.SelectedItems
                        'Check if a group row on a sub-group level - if not no items will be selected
                        row = item.GetRow
                        If row.RowType = RowType.Record Then
                            intSelTotal = intSelTotal + 1
                        End If
                    Next

                    Dim arNote(intSelTotal) As Guid
                    Dim intRecord As Integer = 0
                    For Each item In usrGridExGeneric.GridEX.SelectedItems
                        row = item.GetRow
                        If row.RowType = RowType.Record Then
                            arNote(intRecord) = GetNote(row).ID
                            intRecord = intRecord + 1
                        End If
                    Next

                    NotesLookupContacts = Gallanex.Common.Classes.Notes.GetContactListByIDs(HostFramework, Nothing, arNote)

                Else

                    Dim intSelTotal As Integer = 0
                    Dim row As GridEXRow

                    For intCnt As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        row = usrGridExGeneric.GridEX.GetRow(intCnt)
                        If row.RowType = RowType.Record Then
                            intSelTotal = intSelTotal + 1
                        End If
                    Next

                    Dim arNote(intSelTotal) As Guid
                    Dim intRecord As Integer = 0
                    For intCnt As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        row = usrGridExGeneric.GridEX.GetRow(intCnt)
                        If row.RowType = RowType.Record Then
                            arNote(intRecord) = GetNote(row).ID
                            intRecord = intRecord + 1
                        End If
                    Next

                    NotesLookupContacts = Gallanex.Common.Classes.Notes.GetContactListByIDs(HostFramework, Nothing, arNote)
                End If
            Catch ex As System.Exception
                Call LogError.Write(ex, "GetContactList:GridEx")
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Finds the contacts linked to the grid rows for the current table and shows them in the
    ''' host. One result opens its detail view, and several open a list view. ReverseLookup asks
    ''' for the contacts not attached instead.
    ''' </summary>
    Private Sub LookupContacts(ByVal OnlySelected As Boolean, ByVal ReverseLookup As Boolean, ByVal DisplayWarning As Boolean)
        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            If DisplayWarning Then

                Dim strWarning As String = String.Empty
                Dim strFindType As String = "Contacts"
                If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        strFindType = Preferences.GetValue("ACT.Entity.Contact.Text") + "(s)"
                    Else
                        strFindType = CStr(CDbl("Contact(s)"))
                    End If
                End If
                If ReverseLookup = True Then
                    strFindType = strFindType + " NOT"
                End If

                ' Contacts prompt only from 100 selected rows up. From 1 to 99 rows there is
                ' no prompt, and 100–249, 250–499 and 500 or more each get a longer estimate.
                ' The count is SelectedItems, so selected group rows add to it too.
                If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
                    strWarning = String.Empty
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 25 Then
                    strWarning = String.Empty
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 100 Then
                    strWarning = String.Empty
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 250 Then
                    strWarning = "This lookup may take a minute or two to complete. It will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 500 Then
                    strWarning = "This lookup may take several minute to complete. It will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                Else
                    strWarning = "This lookup may take several minutes to complete. It will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                End If

                If strWarning <> String.Empty Then
                    ' Button1 is Yes, so pressing Enter continues the lookup. Only No cancels
                    ' it, and the grid selection is then left as it is.
                    If MessageBox.Show(strWarning + ChrW(13) + ChrW(13) + "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' The wait cursor lasts only until the UI next processes messages, so it covers
            ' the lookup but not the dialogs that follow.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim lstContacts As Act.Framework.Contacts.ContactList = Nothing

            ' Each table type has its own way of collecting linked contacts. Any table not
            ' listed is treated as a custom sub-entity.
            Select Case HostTableName
                Case ACTTableName.Contact
                    lstContacts = GetContactListSelected(True)
                Case ACTTableName.Company
                    lstContacts = Gallanex.Common.Classes.Companies.GetContacts(HostFramework, GetCompanyListSelected(OnlySelected), ReverseLookup)
                Case ACTTableName.Group
                    lstContacts = Gallanex.Common.Classes.Groups.GetContacts(HostFramework, GetGroupListSelected(OnlySelected), ReverseLookup)
                Case ACTTableName.Opportunity, ACTTableName.Lead
                    lstContacts = Gallanex.Common.Classes.Opportunities.GetContacts(HostFramework, GetOpportunityListSelected(OnlySelected), ReverseLookup)
                Case ACTTableName.Activity
                    lstContacts = Gallanex.Common.Classes.Activities.GetContacts(HostFramework, GetActivityListSelected(OnlySelected), ReverseLookup)
                Case ACTTableName.History
                    lstContacts = HistoryLookupContacts(OnlySelected)
                Case ACTTableName.Notes
                    lstContacts = NotesLookupContacts(OnlySelected)


                Case Else
                    lstContacts = Gallanex.Common.Classes.CustomSubEntity.GetContacts(HostFramework, GetCustomSubEntityList(OnlySelected), ReverseLookup)
            End Select

            ' When the lookup comes back empty for an activity, it falls back to the contacts
            ' of the activity in the current row only, not the whole selection. A Nothing
            ' result skips this block and reaches the Else below, which still tells the user
            ' nothing was found.
            If Not lstContacts Is Nothing Then
                If lstContacts.Count = 0 Then
                    If HostTableName = ACTTableName.Activity Then
                        Dim actSelected As Activity = GetActivity(usrGridExGeneric.GridEX.GetRow)
                        If Not actSelected Is Nothing Then
                            lstContacts = Gallanex.Common.Classes.Activities.GetCurrentContacts(HostApplication, HostFramework, actSelected.ActivityContacts, False)
                        End If
                    End If
                End If
                ' Checked again after the fallback, since the activity's own contacts may also
                ' be empty.
                If lstContacts.Count = 0 Then
                    Dim strMsg As String = String.Empty
                    If ReverseLookup = True Then
                        If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                            strMsg = "No " + Preferences.GetValue("ACT.Entity.Contact.Text") + "(s) not-attached."
                        Else
                            strMsg = "No Contacts(s) not-attached."
                        End If

                        MessageBox.Show(strMsg, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                            strMsg = "No " + Preferences.GetValue("ACT.Entity.Contact.Text") + "(s) attached."
                        Else
                            strMsg = "No Contacts(s) attached."
                        End If

                        MessageBox.Show(strMsg, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                ElseIf lstContacts.Count = 1 Then
                    ' Host handlers are detached while this control drives the host's
                    ' navigation and reattached once it is done, so they are off only for the
                    ' ShowContact call and the view switch below.
                    RemoveHostAppplicationHandlers()
                    HostApplication.UIContactManager.ShowContact(lstContacts.Item(0))
                    If Not ImpactforACT Is Nothing Then
                        ImpactforACT.ShowViewACT()
                        ImpactforACT.ChangeSelectedTableIndex("Act.UI.IContactDetailView")
                    End If
                    AddHostAppplicationHandlers()
                Else
                    For Each conItem As Contact In lstContacts
                        ' Every returned contact is tagged before the lookup call, so the
                        ' whole list arrives marked as selected in LookupContactsSelected.
                        lstContacts.TaggedEntities.Add(conItem.ID)
                    Next

                    If ImpactforACT Is Nothing Then
                        ' The lookup reuses the sort criteria of the host's current contact
                        ' list, so the list shown keeps the user's present sort order.
                        HostApplication.UILookupManager.LookupContactsSelected(HostApplication.ApplicationState.CurrentContactList.SortCriteria, lstContacts)
                        HostApplication.UIContactManager.ShowListView()
                    Else
                        HostApplication.UILookupManager.LookupContactsSelected(HostApplication.ApplicationState.CurrentContactList.SortCriteria, lstContacts)
                        HostApplication.UIContactManager.ShowListView()
                        If Not ImpactforACT Is Nothing Then
                            ImpactforACT.ShowViewACT()
                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.IContactDetailView")
                        End If
                    End If
                End If
            Else
                If ReverseLookup = True Then
                    MessageBox.Show("No " + Preferences.GetValue("ACT.Entity.Contact.Text") + "(s) not-attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("No " + Preferences.GetValue("ACT.Entity.Contact.Text") + "(s) attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' The selection is cleared after every completed lookup, including one that found
            ' nothing. It is kept when the user cancels at the warning or when an exception is
            ' logged.
            GridEXSelectNone(usrGridExGeneric.GridEX)
        Catch ex As Exception
            Call LogError.Write(ex, "LookupContacts")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as LookupContacts, for companies. One result opens the company detail view,
    ''' and several replace the host's current company list.
    ''' </summary>
    Private Sub LookupCompanies(ByVal OnlySelected As Boolean, ByVal ReverseLookup As Boolean, ByVal DisplayWarning As Boolean)
        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            If DisplayWarning Then

                Dim strWarning As String = String.Empty
                Dim strFindType As String = Preferences.GetValue("ACT.Entity.Company.Text") + "(s)"
                If ReverseLookup = True Then
                    strFindType = strFindType + " NOT"
                End If

                ' Companies prompt for any multi-row selection; only a single selected row
                ' skips the dialog. For example, 1,234 rows fall in the last band, and
                ' ToString("n0") shows the count with group separators, as "1,234" in an
                ' English culture.
                If usrGridExGeneric.GridEX.SelectedItems.Count = 1 Then
                    strWarning = String.Empty
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 25 Then
                    strWarning = "This lookup will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 100 Then
                    strWarning = "This lookup may take up to a minute to complete. It will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 250 Then
                    strWarning = "This lookup may take a minute or two to complete. It will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                ElseIf usrGridExGeneric.GridEX.SelectedItems.Count < 500 Then
                    strWarning = "This lookup may take several minute to complete. It will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                Else
                    strWarning = "This lookup may take 10+ minutes to complete. It will return a list of all the " + strFindType + " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                End If

                If strWarning <> String.Empty Then
                    If MessageBox.Show(strWarning + ChrW(13) + ChrW(13) + "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim lstCompanies As Act.Framework.Companies.CompanyList = Nothing
            Select Case HostTableName
                Case ACTTableName.Contact
                    lstCompanies = Gallanex.Common.Classes.Contacts.GetCompanies(HostFramework, GetContactListSelected(OnlySelected), ReverseLookup)
                Case ACTTableName.Company
                    lstCompanies = GetCompanyListSelected(True)
                Case ACTTableName.Group
                Case ACTTableName.Opportunity, ACTTableName.Lead
                    lstCompanies = Gallanex.Common.Classes.Opportunities.GetCompanies(HostFramework, GetOpportunityListSelected(OnlySelected), ReverseLookup)
                Case ACTTableName.Activity
                    lstCompanies = Gallanex.Common.Classes.Activities.GetCompanies(HostFramework, GetActivityListSelected(OnlySelected), ReverseLookup)
                Case ACTTableName.History
                    ' History and Notes pass only the current row's record, whatever
                    ' OnlySelected is.
                    lstCompanies = Gallanex.Common.Classes.Histories.GetCompanies(HostFramework, GetHistory(usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                Case ACTTableName.Notes
                    lstCompanies = Gallanex.Common.Classes.Notes.GetCompanies(HostFramework, GetNote(usrGridExGeneric.GridEX.GetRow), ReverseLookup)

                Case Else
                    lstCompanies = Gallanex.Common.Classes.CustomSubEntity.GetCompanies(HostFramework, GetCustomSubEntityList(OnlySelected), ReverseLookup)
            End Select
            If Not lstCompanies Is Nothing Then

                If lstCompanies.Count = 0 Then
                    If ReverseLookup = True Then
                        MessageBox.Show("No " + Preferences.GetValue("ACT.Entity.Company.Text") + "(s) not-attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No " + Preferences.GetValue("ACT.Entity.Company.Text") + "(s) attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                ElseIf lstCompanies.Count = 1 Then
                    RemoveHostAppplicationHandlers()
                    HostApplication.UICompanyManager.ShowCompany(lstCompanies.Item(0))
                    If Not ImpactforACT Is Nothing Then
                        ImpactforACT.ShowViewACT()
                        ImpactforACT.ChangeSelectedTableIndex("Act.UI.ICompanyDetailView")
                    End If
                    AddHostAppplicationHandlers()
                Else
                    RemoveHostAppplicationHandlers()
                    ' The company query is replaced with a Custom one that has no criteria, so
                    ' the list view is not tied to an earlier search. The found list is
                    ' assigned only after the view is shown.
                    HostApplication.ApplicationState.CurrentCompanyQuery = New UILookupManager.SimpleCompanyQuery(Nothing, Nothing, UILookupManager.SimpleCompanyQuery.CompanyQueryType.Custom)
                    HostApplication.UICompanyManager.ShowListView()
                    HostApplication.ApplicationState.CurrentCompanyList = lstCompanies
                    If Not ImpactforACT Is Nothing Then
                        ImpactforACT.ShowViewACT()
                        ImpactforACT.ChangeSelectedTableIndex("Act.UI.ICompanyListView")
                    End If
                    AddHostAppplicationHandlers()
                End If

            End If
        Catch ex As Exception
            Call LogError.Write(ex, "LookupCompanies")
        End Try
    End Sub


    ' ---- from 023_GallanexCommonViews/usrViewGeneric.63.vb ----
    Private Sub LookupGroups(ByVal OnlySelected As Boolean, ByVal ReverseLookup As Boolean, ByVal DisplayWarning As Boolean)
        Try
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select a row from the list.                                  ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                If DisplayWarning Then 'do this for grids only, not for single items in tables (ie, contact view)

                    Dim strWarning As String = String.Empty
                    ' If the preference text is "Group", this becomes "Group(s)", or "Group(s)
                    ' NOT" for a reverse lookup.
                    Dim strGroup As String = Preferences.GetValue("ACT.Entity.Group.Text") & "(s)"
                    If ReverseLookup Then strGroup &= " NOT"

                    ' Zero rows never reach this point, and one row gets no prompt. Bands: 2–24
                    ' rows give a plain notice, 25–99 "up to a minute", 100–249 "a minute or two",
                    ' 250–499 "several minutes", and 500 or more "10+ minutes".
                    Select Case usrGridExGeneric.GridEX.SelectedItems.Count
                        Case 1
                            'assume no warning
                            strWarning = String.Empty

                        Case Is < 25

                            strWarning = "This lookup will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 100
                            strWarning = "This lookup may take up to a minute to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 250
                            strWarning = "This lookup may take a minute or two to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."

                        Case Is < 500
                            strWarning = "This lookup may take several minute to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                        Case Else
                            strWarning = "This lookup may take 10+ minutes to complete. It will return a list of all the " & strGroup & " attached to the " + usrGridExGeneric.GridEX.SelectedItems.Count.ToString("n0") + " selected rows."
                    End Select

                    If strWarning <> String.Empty Then
                        ' Answering No leaves before the wait cursor is set, so nothing else runs.
                        If MessageBox.Show(strWarning & ControlChars.Cr & ControlChars.Cr & "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
                    End If
                End If

                ' Cursor.Current only lasts until the message loop runs again, so no explicit
                ' reset is needed.
                Cursor.Current = Cursors.WaitCursor
                Dim GroupList As Act.Framework.Groups.GroupList = Nothing

                Select Case HostTableName
                    Case ACTData.ACTTableName.Contact
                        GroupList = Gallanex.Common.Classes.Contacts.GetGroups(HostFramework, GetContactListSelected(OnlySelected), ReverseLookup) 'GetContactListSelected picks up the selected items, or all items, depending on OnlySelected
                    ' The Company branch assigns nothing, so GroupList stays Nothing and the guard
                    ' below ends the lookup without a message.
                    Case ACTData.ACTTableName.Company
                    Case ACTData.ACTTableName.Group
                        ' For group rows the selection is returned as is. ReverseLookup and
                        ' OnlySelected have no effect here.
                        GroupList = GetGroupListSelected(True) 'the group list is already at hand
                    Case ACTData.ACTTableName.Opportunity, ACTData.ACTTableName.AppointmentOpportunity
                        GroupList = Gallanex.Common.Classes.Opportunities.GetGroups(HostFramework, GetOpportunityListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.Activity
                        GroupList = Gallanex.Common.Classes.Activities.GetGroups(HostFramework, GetActivityListSelected(OnlySelected), ReverseLookup)
                    Case ACTData.ACTTableName.History
                        ' History and Note lookups use only the current row, whatever OnlySelected
                        ' says.
                        GroupList = Gallanex.Common.Classes.Histories.GetGroups(HostFramework, GetHistory(usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                    Case ACTData.ACTTableName.Note
                        GroupList = Gallanex.Common.Classes.Notes.GetGroups(HostFramework, GetNote(usrGridExGeneric.GridEX.GetRow), ReverseLookup)
                    Case Else
                        GroupList = CustomSubEntity.GetGroups(HostFramework, GetCustomSubEntityList(OnlySelected), ReverseLookup)
                End Select


                ' A Nothing list gives no message at all. An empty list gives the "none attached"
                ' message.
                If GroupList IsNot Nothing Then
                    Select Case GroupList.Count

                        Case 0
                            If ReverseLookup Then
                                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) not-attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show("No " & Preferences.GetValue("ACT.Entity.Group.Text") & "(s) attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Case 1
                            ' Host handlers are detached while the host switches view, so events
                            ' raised during the switch are not handled by this view. They are
                            ' reattached once the switch is done.
                            RemoveHostAppplicationHandlers()
                            HostApplication.UIGroupManager.ShowGroup(GroupList(0))
                            If Not ImpactforACT Is Nothing Then
                                ' The view name passed in must match the host view just shown:
                                ' detail for one record, list for several.
                                ImpactforACT.ShowViewACT()
                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupDetailView")
                            End If

                            AddHostAppplicationHandlers()

                        Case Else
                            RemoveHostAppplicationHandlers()
                            HostApplication.UIGroupManager.ShowListView()
                            ' The list view is shown first, and then its content is replaced with
                            ' the looked-up groups.
                            HostApplication.ApplicationState.CurrentGroupList = GroupList
                            If Not ImpactforACT Is Nothing Then
                                ImpactforACT.ShowViewACT()
                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupListView")
                            End If
                            AddHostAppplicationHandlers()
                    End Select

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LookupGroups")
        End Try
    End Sub


    ' ---- from 023_GallanexCommonViews/usrViewGeneric.68.vb ----
    Private Sub FilterRowUpdateUI(FilterMode As Janus.Windows.GridEX.FilterMode)
        Try
            usrGridExGeneric.GridEX.FilterMode = FilterMode
            usrGridExGeneric.GridEX.FilterRowUpdateDelay = 1000
            usrGridExGeneric.GridEX.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.OnValueChangeOrEnterKey
            For Each c In usrGridExGeneric.GridEX.RootTable.Columns
                If c.Visible Then
                    If c.Tag IsNot Nothing Then
                        ' Columns tagged with a FieldDescriptor keep their current filter
                        ' settings. Any other tag is read late-bound through ACTFieldType.
                        If TypeOf c.Tag Is FieldDescriptor Then
                        Else

                            Dim TypeData = c.Tag.ACTFieldType
                            Dim bLookup As Boolean


                            ' Lookup-style, date, time, money and boolean columns get no
                            ' filter-row operator. Only the remaining typed columns match by
                            ' Contains.
                            bLookup = TypeData = FieldDataType.Guid OrElse TypeData = FieldDataType.Lookup _
                            OrElse TypeData = FieldDataType.MultiLookup OrElse TypeData = FieldDataType.Enumerator _
                            OrElse TypeData = FieldDataType.Iteration

                            If bLookup Then c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.None : Continue For


                            bLookup = TypeData = FieldDataType.Date OrElse TypeData = FieldDataType.DateTime _
                             OrElse TypeData = FieldDataType.Timer OrElse TypeData = FieldDataType.Time _
                                OrElse TypeData = FieldDataType.Money


                            If bLookup Then c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.None : Continue For

                            bLookup = TypeData = FieldDataType.Boolean
                            If bLookup Then c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.None : Continue For

                            c.DefaultFilterRowComparison = Janus.Windows.GridEX.FilterConditionOperator.Contains
                            c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains
                        End If
                    Else
                        ' Untagged columns get Contains only as their default operator, while
                        ' their current operator is left as it is.
                        c.DefaultFilterRowComparison = Janus.Windows.GridEX.FilterConditionOperator.Contains
                    End If
                End If
            Next

            ' CustomView overrides the argument: the filter row is always shown there, updates
            ' after 500 ms, and commits on cell change or Enter rather than on every value change.
            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.CustomView Then
                usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                usrGridExGeneric.GridEX.FilterRowUpdateDelay = 500
                usrGridExGeneric.GridEX.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.CurrentCellOrEnterKey
            End If

            If usrGridExGeneric.GridEX.FilterRow IsNot Nothing Then
                usrGridExGeneric.GridEX.FilterRow.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle()
                usrGridExGeneric.GridEX.FilterRow.RowStyle.BackColor = Color.Red
            End If

            ' The saved preference follows the grid's final mode, not the FilterMode argument,
            ' because CustomView may have forced Automatic. The key looks like
            ' "CustomView.<tab>.Show.FilterRow".
            If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow", "TRUE")
            Else
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow", "FALSE")
            End If


            Select Case FilterMode
                Case = Janus.Windows.GridEX.FilterMode.None

                Case Else

                    If usrGridExGeneric.GridEX.RootTable.FilterCondition IsNot Nothing Then
                        usrGridExGeneric.GridEX.Row = -2
                        usrGridExGeneric.GridEX.Col = 0
                        ' This copies the top condition's value and each direct child's value into
                        ' the filter row. Deeper nesting is not copied. UpdateData commits the
                        ' values.
                        If usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Column IsNot Nothing Then
                            usrGridExGeneric.GridEX.SetValue(usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Column, usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Value1)
                        End If

                        For Each fc As Janus.Windows.GridEX.GridEXFilterCondition In usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Conditions
                            usrGridExGeneric.GridEX.SetValue(fc.Column, fc.Value1)
                        Next
                        usrGridExGeneric.GridEX.UpdateData()
                    End If

                    ' The filter panel is resynced only while it is visible.
                    ' (025's designer names the filter editor FilterEditor1; 023's named it FilterEditorJanus.)
                    If FilterEditor1.Visible Then
                        FilterPanelUpdate(False)
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UpdateFilterRowUI")
        End Try
    End Sub

    Friend Sub ResetToolbarandPanels()


        Try
            ' No is the default button, so pressing Enter does not reset anything.
            If MessageBox.Show("Reset all panels and toolbars to their default positions?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim FilterLocked = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Panels.Filter.Locked")
                Try
                    ' Only administrators and managers get every managed panel reopened. Everyone
                    ' else gets only the six named panels below.
                    If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) _
                        Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager) Then
                        For Each p In UIPanelManager1.Panels
                            p.Closed = False
                        Next
                    End If
                    PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
                    SavePreferences()
                    ' The layout is saved both before and after the reset, so a failure in the
                    ' second block still leaves the first save on disk.
                    Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(Me.EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                Catch ex As Exception
                    LogError.Write(ex, "ResetToolbars")
                End Try
                Try
                    ' The component settings are reset first, and the six panels are then forced
                    ' open, docked and pinned.
                    UIPanelManager1.ResetComponentSettings()
                    uiPanelDates.AutoHide = False
                    uiPanelUsers.AutoHide = False
                    uiPanelCustom1.AutoHide = False
                    uiPanelCustom2.AutoHide = False
                    uiPanelQuery.AutoHide = False
                    uiPanelColorRules.AutoHide = False
                    uiPanelDates.Closed = False
                    uiPanelUsers.Closed = False
                    uiPanelCustom1.Closed = False
                    uiPanelCustom2.Closed = False
                    uiPanelQuery.Closed = False
                    uiPanelColorRules.Closed = False

                    uiPanelDates.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelUsers.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelCustom1.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelCustom2.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelQuery.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelColorRules.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(Me.EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                Catch ex As Exception
                    LogError.Write(ex, "ResetPanels")
                End Try


                LoadPreferences()

                ' This runs after LoadPreferences, so in Dashboard mode these panels stay open
                ' whatever the loaded preferences say.
                If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Dashboard Then
                    uiPanelDates.Closed = False
                    uiPanelUsers.Closed = False
                    uiPanelCustom1.Closed = False
                    uiPanelCustom2.Closed = False
                    uiPanelQuery.Closed = False
                    uiPanelColorRules.Closed = False

                End If


                ' Pending repaints are processed so the reset panels are drawn before the modal
                ' message appears.
                Application.DoEvents()
                MessageBox.Show("The panels and toolbars have been reset to the default positions.", "Impact Suite", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            LogError.Write(ex, "ResetToolbarandPanels")
        End Try
    End Sub


    ' ---- from 023_GallanexCommonViews/usrViewGeneric.57.vb ----
    Private Sub GridEXSelectNone(ByVal grid As Janus.Windows.GridEX.GridEX)
        ' In edit mode this selects the cell text rather than clearing anything. Only outside edit
        ' mode is the row selection cleared.
        If grid.EditMode = EditMode.InProgress Then
            grid.SelectCurrentCellText()
        Else
            grid.SelectedItems.Clear()
        End If

    End Sub

    ' ---- from 023_GallanexCommonViews/usrViewGeneric.vb and usrViewGeneric.23.vb: the component list's
    ' constructor (023's usrComponentControlGeneric builds its view with it; it holds the rest of 025's
    ' 14-argument constructor, which it calls) ----
    Dim showToolbarComponent As Boolean
    Dim showModePanelComponent As Boolean
    Private ApplicationMode As GallanexEnumorators.ApplicationMode

    Public Sub New(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, ImpactforACT As Object, EntityViewMode As GallanexEnumorators.EntityViewMode, EntityTabMode As GallanexEnumorators.EntityTabMode, ComponentStyle As GallanexEnumorators.ComponentStyle, HostTableName As ACTTableName, EntityName As String,
                   ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, StartDataSetPath As String, DisconnectedDatabaseName As String, UniquePreferenceFolderName As String, HostApplicationType As GallanexEnumorators.HostApplicationType, lSHowToolbarComp As Boolean, lShowModePanelComp As Boolean, ApplicationMode As GallanexEnumorators.ApplicationMode)
        Me.New(HostApplication, HostFramework, ImpactforACT, EntityViewMode, EntityTabMode, ComponentStyle, HostTableName, EntityName, Preferences, RuntimeMode, StartDataSetPath, DisconnectedDatabaseName, UniquePreferenceFolderName, HostApplicationType)
        Me.ApplicationMode = ApplicationMode
        showToolbarComponent = lSHowToolbarComp
        showModePanelComponent = lShowModePanelComp
    End Sub


    ' ---- from 023_GallanexCommonViews/usrViewGeneric.22.vb (its parent entity manager is in no 025 file:
    ' the name set is the name kept) ----
    Public Property EntityNameParent As String


    ' ---- from 023_GallanexCommonViews/usrViewGeneric.66.vb ----
    Public Sub ShowAsCompenent()
        Try
            ShowToolbar(True)

            Me.pnlSliderStyle.Visible = False

            ' This must come after ShowToolbar(True), which stores TRUE. The stored value ends as
            ' FALSE while the toolbar stays visible.
            PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", "FALSE")
            ' If the chart has not been created yet, only the preference above records that its
            ' toolbar is hidden.
            If Not usrChartGeneric Is Nothing Then
                usrChartGeneric.UiToolbarChart.Visible = False
            End If

            uiPanelChart.Text = EntityDisplayName
            uiPanelPivot.Text = EntityDisplayName

            RefreshOptionsUI()

        Catch ex As Exception
            LogError.Write(ex, "ShowAsCompenent")
        End Try

    End Sub

End Class
