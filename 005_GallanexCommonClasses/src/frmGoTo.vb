' Lets the user search one field of a chosen custom sub-entity table for a text value, then jump
' to the contacts, companies, groups or opportunities linked to the matching records, depending on
' which host view is active. The constructor fills the table list, then selects a table; that
' selection fires cboCustomTables_SelectedIndexChanged, which loads CurrentEntityManager and
' refills the field list. Only after that can SelectDropDowns restore the field. The table index,
' field index and last search value per entity type are read from and written back to
' Preferences_Project. The OK handler builds a LIKE query, loads the matching records, maps them
' to host entities and shows one record or a list.
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database

Public Class frmGoTo
    Inherits CustomControls.FormGallanex
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Holds the constructor argument named Preferences_Impact and is the store for every
    ''' "Lookup.*" key this form reads or writes.
    ''' </summary>
    Private Preferences_Project As Preferences_Impact
    Private ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode
    Private ProjectBitMap As Bitmap
    Private ProjectEntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Stays Nothing until a table is selected, so the field list stays empty until then. It is
    ''' replaced on each table change and read by PopulateCustomFields.
    ''' </summary>
    Private CurrentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Converts the selected table item with CStr; the items are the descriptors added in
    ''' PopulateCustomTables.
    ''' </summary>
    Public ReadOnly Property GetEntityName() As String
        Get
            Return CStr(cboCustomTables.SelectedItem)
        End Get
    End Property

    ''' <summary>
    ''' Returns the selected field's alias, or its display name when the alias is Nothing. It needs
    ''' a field to be selected, because SelectedItem is accessed late-bound for both branches of
    ''' IIf.
    ''' </summary>
    Public ReadOnly Property GetFieldName() As String
        Get
            Return IIf(cboFields.SelectedItem.Alias = Nothing, cboFields.SelectedItem.DisplayName,
                       cboFields.SelectedItem.Alias)
        End Get
    End Property

    ''' <summary>
    ''' The order matters: fields are stored before any population runs, and tables are filled
    ''' before SelectDropDowns searches them. PopulateCustomFields runs here while no table is
    ''' selected yet, so it leaves the field list empty. The real field load happens when
    ''' SelectDropDowns sets the table index and the change handler fires.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication,
                   ByVal HostFramework As Act.Framework.ActFramework,
                   ByVal Preferences As Preferences_Impact,
                   ByVal Preferences_Impact As Preferences_Impact,
                   ByVal ProductMode As GallanexEnumorators.ProductMode,
                   ByVal ProjectEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
                   ByVal ProjectBitMap As Bitmap)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' The Preferences_Impact argument goes into Preferences_Project, not into Preferences.
        Me.Preferences_Project = Preferences_Impact
        Me.Preferences = Preferences
        Me.ProductMode = ProductMode
        Me.ProjectEntityDescriptor = ProjectEntityDescriptor
        Me.ProjectBitMap = ProjectBitMap

        Call LocalizeUI()
        Call PopulateCustomTables()
        Call PopulateCustomFields()
        Call SelectDropDowns()

    End Sub

    ''' <summary>
    ''' Replaces the designer captions with localized resource strings. Any failure is swallowed, so
    ''' the dialog still opens with whatever text it already had.
    ''' </summary>
    Private Sub LocalizeUI()
        Try
            Me.Text = Gallanex.Common.UI.Culture.Resources.UIStrings.GOTOstr
            btnOK.Text = Gallanex.Common.UI.Culture.Resources.UIStrings.OK
            btnCancel.Text = Gallanex.Common.UI.Culture.Resources.UIStrings.CANCEL
            lblTable.Text = Gallanex.Common.UI.Culture.Resources.UIStrings.TABLE
            lblField.Text = Gallanex.Common.UI.Culture.Resources.UIStrings.FIELD
            lblValue.Text = Gallanex.Common.UI.Culture.Resources.UIStrings.VALUE
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Three separate Try blocks let table selection, field selection and the prefilled value each
    ''' fail without stopping the others.
    ''' </summary>
    Private Sub SelectDropDowns()
        Try
            ' A descriptor passed in by the caller wins over the saved index. It is matched by
            ' display name, not by reference.
            If ProjectEntityDescriptor IsNot Nothing Then
                For Each item As CustomEntityDescriptor In cboCustomTables.Items
                    If item.DisplayName = ProjectEntityDescriptor.DisplayName() Then
                        cboCustomTables.SelectedItem = item
                        Exit For
                    End If
                Next
            Else
                ' The saved index is stored as a string. A value that is not numeric, or is past
                ' the end (for example "5" with three tables), throws inside the inner Try and
                ' leaves the index at -1 for the fallback below.
                If Not Preferences_Project.GetValue("Lookup.Table.SelectedIndex") = String.Empty Then
                    Try
                        cboCustomTables.SelectedIndex = Convert.ToInt32(Preferences_Project.GetValue("Lookup.Table.SelectedIndex"))
                    Catch ex As Exception

                    End Try

                End If
            End If

            ' The fallback is the first table. With no tables at all, setting index 0 throws and
            ' is logged.
            If cboCustomTables.SelectedIndex = -1 Then
                cboCustomTables.SelectedIndex = 0
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmLookup:SelectDropDowns:cboCustomTables")

        End Try

        Try
            ' The field list was already rebuilt by the table change above, so this index refers
            ' to the sorted field list of the newly selected table.
            If Not Preferences_Project.GetValue("Lookup.Field.SelectedIndex") = String.Empty Then
                Try
                    cboFields.SelectedIndex = Convert.ToInt32(Preferences_Project.GetValue("Lookup.Field.SelectedIndex"))
                Catch ex As Exception

                End Try
            End If

            ' When no valid index was saved, the first field whose display name contains "NAME" in
            ' any case is preferred, for example "Project Name".
            If cboFields.SelectedIndex = -1 Then

                For Each item As CustomEntityFieldDescriptor In cboFields.Items
                    If item.DisplayName.ToUpper().Contains("NAME") Then
                        cboFields.SelectedItem = item
                        Exit For
                    End If
                Next

            End If

            ' The last fallback is the first field, but only if the list has any.
            If cboFields.SelectedIndex = -1 Then
                If cboFields.Items().Count > 0 Then cboFields.SelectedIndex = 0
            End If
            cboFields.SelectedItem = "Name"

        Catch ex As Exception
            LogError.Write(ex, "frmLookup:SelectDropDowns")

        End Try

        Try
            ' Prefills the search box with the last value saved for the current view's entity
            ' type. Other views leave it as it is, and errors are ignored.
            Select Case HostApplication.CurrentViewName
                Case Act.UI.ActApplication.ViewNames.IContactDetailView, Act.UI.ActApplication.ViewNames.IContactListView
                    txtLookupValue.Text = Preferences_Project.GetValue("Lookup.Value.Last.Contact")
                Case Act.UI.ActApplication.ViewNames.ICompanyDetailView, Act.UI.ActApplication.ViewNames.ICompanyListView
                    txtLookupValue.Text = Preferences_Project.GetValue("Lookup.Value.Last.Company")
                Case Act.UI.ActApplication.ViewNames.IGroupDetailView, Act.UI.ActApplication.ViewNames.IGroupListView
                    txtLookupValue.Text = Preferences_Project.GetValue("Lookup.Value.Last.Group")
                Case Act.UI.ActApplication.ViewNames.IOpportunityDetailView, Act.UI.ActApplication.ViewNames.IOpportunityView
                    txtLookupValue.Text = Preferences_Project.GetValue("Lookup.Value.Last.Opportunity")


            End Select
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Lists every custom sub-entity the framework reports. The combo shows each one's DisplayName
    ''' while the descriptor object itself stays the item.
    ''' </summary>
    Private Sub PopulateCustomTables()
        Try
            cboCustomTables.Items().Clear()

            For Each item In HostFramework.CustomEntities.GetCustomSubEntities
                cboCustomTables.Items().Add(item)
            Next

            cboCustomTables.DisplayMember = "DisplayName"
            cboCustomTables.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "frmLookup:PopulateCustomTables")

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the field list from CurrentEntityManager. Fields without an alias, the list and
    ''' parent/child bookkeeping aliases, and any type outside text, char, numeric, currency, date
    ''' and enum are left out.
    ''' </summary>
    Public Sub PopulateCustomFields()
        Try
            cboFields.Items.Clear()

            If cboCustomTables.SelectedItem IsNot Nothing Then
                If CurrentEntityManager IsNot Nothing Then
                    For Each CustomFieldDescriptor As CustomEntityFieldDescriptor In CurrentEntityManager.GetCustomEntityFieldDescriptors
                        If CustomFieldDescriptor.Alias IsNot Nothing Then
                            Select Case CustomFieldDescriptor.Alias.ToUpper
                                ' This empty branch drops these aliases; both sides are
                                ' upper-cased, so matching ignores case.
                                Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                Case Else
                                    If CustomFieldDescriptor.ACTFieldType = FieldDataType.String Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.[Char] Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.Currency Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.DateTime Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.Int16 Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.String_Enum Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.Int32 Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.Int64 Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.Int32_Enum Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.Double Or
                                   CustomFieldDescriptor.ACTFieldType = FieldDataType.Number Then
                                        ' Only fields with a non-Nothing alias reach this point,
                                        ' which the query in btnOK_Click relies on since it uses
                                        ' Alias as the column name.
                                        cboFields.Items().Add(CustomFieldDescriptor)
                                    End If
                            End Select
                        End If
                    Next
                End If
            End If

            cboFields.DisplayMember = "DisplayName"
            cboFields.ValueMember = "Value"
            ' Sorting is switched on after the items are added, so the indices saved to
            ' preferences refer to this alphabetical order, not to the framework's order.
            cboFields.Sorted = True

        Catch ex As Exception
            LogError.Write(ex, "frmLookup:PopulateCustomFields")

        End Try


    End Sub

    ''' <summary>
    ''' Also fires during construction when SelectDropDowns sets the table index, which is how the
    ''' field list first gets filled.
    ''' </summary>
    Private Sub cboCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCustomTables.SelectedIndexChanged
        Try
            ' Asks the framework for the manager of the selected descriptor, so
            ' PopulateCustomFields lists that table's fields.
            CurrentEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cboCustomTables.SelectedItem)
            Call PopulateCustomFields()

        Catch ex As Exception
            LogError.Write(ex, "frmLookup:cboCustomTables_SelectedIndexChanged")

        End Try

    End Sub

    Private Sub cboFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFields.SelectedIndexChanged
        ' Turns OK on whenever a field is selected and off when none is;
        ' txtLookupValue_TextChanged also writes this flag.
        btnOK.Enabled = Not cboFields.SelectedIndex = -1

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            ' An empty search value returns without any message.
            If txtLookupValue.Text.Length = 0 Then Exit Sub

            ' The indices are saved before the search runs, so they are remembered even when
            ' nothing matches.
            Preferences_Project.SetValue("Lookup.Table.SelectedIndex", cboCustomTables.SelectedIndex)
            Preferences_Project.SetValue("Lookup.Field.SelectedIndex", cboFields.SelectedIndex)

            Dim customEntityDescriptor As CustomEntityDescriptor = cboCustomTables.SelectedItem
            Dim customEntityFieldDescriptor As CustomEntityFieldDescriptor = cboFields.SelectedItem
            Dim CustomSubEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing

            Dim Reconnect As Boolean = False
            ' The ID column is the table name without spaces plus "ID"; for example, a table
            ' "Project Items" yields [Project Items].[ProjectItemsID]. The value is wrapped in %
            ' for a substring match, with single quotes doubled so they stay literal.
            Dim strSQL As String = String.Concat("SELECT [", customEntityDescriptor.Name, "].[", customEntityDescriptor.Name.Replace(" ", ""), "ID] FROM [", customEntityDescriptor.Name, "] WHERE [", customEntityFieldDescriptor.Alias, "] LIKE '%", txtLookupValue.Text.Replace("'", "''"), "%'")
            Dim GuidList As ArrayList = Nothing
            ' Returns the IDs of the matching rows as an ArrayList of Guid.
            GuidList = Gallanex.Common.Data.SQL.getSQLGuids(HostFramework, GallanexEnumorators.EntityDataMode.LinkRecordsOnly, strSQL, -1)
            ' The upper bound is Count - 1, so zero hits gives an empty array rather than an
            ' error.
            Dim GuidArray(GuidList.Count - 1) As Guid

            Dim m As Integer = 0
            For Each item As Guid In GuidList

                GuidArray(m) = item

                m += 1
            Next

            ' Loads the full sub-entity records for the collected IDs from the selected table.
            CustomSubEntityList = CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, customEntityDescriptor.Name, Nothing, GuidArray)

            ' Each branch follows the same pattern for its entity type. In views not listed,
            ' nothing happens and the dialog stays open.
            Select Case HostApplication.CurrentViewName
                Case Act.UI.ActApplication.ViewNames.IContactDetailView, Act.UI.ActApplication.ViewNames.IContactListView
                    Dim count As Integer = CustomSubEntityList.Count
                    ' With no matching records, the user is told and the dialog stays open; the
                    ' last value is not saved in that case.
                    If count = 0 Then
                        MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_records_were_found_that_meet_the_specified_criteria, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    ' The search value is stored as the last contact lookup only once at least one
                    ' record has matched.
                    Preferences_Project.SetValue("Lookup.Value.Last.Contact", txtLookupValue.Text)
                    Dim ContactList As Act.Framework.Contacts.ContactList = CustomSubEntity.GetContacts(HostFramework, CustomSubEntityList, False)

                    ' No linked contacts shows a message and keeps the dialog open. One contact
                    ' opens its detail view. More than one becomes the current contact list shown
                    ' in list view.
                    Select Case ContactList.Count

                        Case 0
                            MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_contacts_attached, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Case 1
                            HostApplication.UIContactManager.ShowContact(ContactList.Item(0))
                            Me.Close()

                        Case Else
                            Contacts.SetCurrentContactList(HostApplication, ContactList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.AnyContact), False)
                            HostApplication.UIContactManager.ShowListView()
                            Me.Close()
                    End Select
                Case Act.UI.ActApplication.ViewNames.ICompanyDetailView, Act.UI.ActApplication.ViewNames.ICompanyListView
                    Dim count As Integer = CustomSubEntityList.Count
                    If count = 0 Then
                        MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_records_were_found_that_meet_the_specified_criteria, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Preferences_Project.SetValue("Lookup.Value.Last.Company", txtLookupValue.Text)
                    Dim CompanyList As Act.Framework.Companies.CompanyList = CustomSubEntity.GetCompanies(HostFramework, CustomSubEntityList, False)

                    Select Case CompanyList.Count

                        Case 0
                            MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_companies_attached, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Case 1
                            HostApplication.UICompanyManager.ShowCompany(CompanyList.Item(0))
                            Me.Close()

                        Case Else
                            ' The current query is cleared before the list is assigned, so the
                            ' company list view shows exactly these companies.
                            HostApplication.ApplicationState.CurrentCompanyQuery = Nothing
                            HostApplication.ApplicationState.CurrentCompanyList = CompanyList

                            ' When already in the company list view, it is refreshed in place;
                            ' otherwise the host switches to it.
                            If HostApplication.CurrentViewName = Act.UI.ActApplication.ViewNames.ICompanyListView Then
                                HostApplication.RefreshView(HostApplication.CurrentViewName)
                            Else
                                HostApplication.UICompanyManager.ShowListView()
                            End If
                            Me.Close()

                    End Select
                Case Act.UI.ActApplication.ViewNames.IGroupDetailView, Act.UI.ActApplication.ViewNames.IGroupListView
                    Dim count As Integer = CustomSubEntityList.Count
                    If count = 0 Then
                        MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_records_were_found_that_meet_the_specified_criteria, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If


                    Preferences_Project.SetValue("Lookup.Value.Last.Group", txtLookupValue.Text)
                    Dim GroupList As Act.Framework.Groups.GroupList = CustomSubEntity.GetGroups(HostFramework, CustomSubEntityList, False)

                    Select Case GroupList.Count

                        Case 0
                            MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_groups_attached, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Case 1
                                HostApplication.UIGroupManager.ShowGroup(GroupList.Item(0))
                                Me.Close()


                        Case Else
                                ' This mirrors the company case: clear the query, set the list,
                                ' then refresh or switch to the group list view.
                                HostApplication.ApplicationState.CurrentGroupQuery = Nothing
                                HostApplication.ApplicationState.CurrentGroupList = GroupList

                                If HostApplication.CurrentViewName = Act.UI.ActApplication.ViewNames.IGroupListView Then
                                    HostApplication.RefreshView(HostApplication.CurrentViewName)
                                Else
                                    HostApplication.UIGroupManager.ShowListView()
                                End If
                                Me.Close()


                    End Select

                Case Act.UI.ActApplication.ViewNames.IOpportunityDetailView, Act.UI.ActApplication.ViewNames.IOpportunityView
                    Dim count As Integer = CustomSubEntityList.Count
                    If count = 0 Then
                        MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_records_were_found_that_meet_the_specified_criteria, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Preferences_Project.SetValue("Lookup.Value.Last.Opportunity", txtLookupValue.Text)
                    Dim OpportunityList As Act.Framework.Opportunities.OpportunityList = CustomSubEntity.GetOpportunities(HostFramework, CustomSubEntityList, False)

                    Select Case OpportunityList.Count
                        Case 0
                            MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.No_opportunities_attached, "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Case 1
                            HostApplication.UIOpportunityManager.ShowOpportunity(OpportunityList.Item(0))
                            Me.Close()

                        Case Else
                            ' The opportunity list is set together with a SimpleContactQuery that
                            ' matches any contact.
                            Opportunities.SetCurrentOpportunityList(HostApplication, OpportunityList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.AnyContact))
                            HostApplication.UIOpportunityManager.ShowListView()
                            Me.Close()
                    End Select
            End Select

        Catch ex As Exception
            LogError.Write(ex, "frmLookup:btnOK_Click")

        End Try

    End Sub

    ''' <summary>
    ''' Focusing and selecting the prefilled text lets the user type over the restored value right
    ''' away.
    ''' </summary>
    Private Sub MyBase_Load() Handles MyBase.Load
        txtLookupValue.Focus()
        txtLookupValue.SelectAll()
    End Sub

    Private Sub txtLookupValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLookupValue.TextChanged
        ' OK stays disabled while the search box is empty; cboFields_SelectedIndexChanged writes
        ' the same flag from the field selection.
        btnOK.Enabled = txtLookupValue.Text.Length <> 0
    End Sub

End Class
