' Runs a picker that moves companies, groups or user contacts from an available grid to a selected
' grid. The caller sets SelectedEntityType, which builds the grid columns, and can preload one of
' the Selected* properties before the form loads. Load fetches the available list for that type,
' tags any preloaded entries, and then calls RefreshUI. For users, groups and framework-loaded
' companies, the selection lives as tags on the available list, and RefreshUI rebuilds the
' matching Selected* property from those tags after every add or remove. In SQL mode, companies
' are held instead as a list fetched from collected IDs.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities

Public Class frmSelectGroupCompany

    ''' <summary>
    ''' Backing fields for the public Selected* properties. They carry the preselection into Load,
    ''' and RefreshUI later replaces them with the current selection.
    ''' </summary>
    Private _CompanyList As Act.Framework.Companies.CompanyList
    Private _GroupList As Act.Framework.Groups.GroupList
    Private _UserList As Act.Framework.Contacts.ContactList

    ''' <summary>
    ''' Full available lists bound to GridEX_Avaliable; the tags on them are the selection. Load
    ''' fills only the one that matches SelectedEntityType, and in SQL company mode _Companies is
    ''' not filled.
    ''' </summary>
    Private _Companies As Act.Framework.Companies.CompanyList
    Private _Groups As Act.Framework.Groups.GroupList
    Private _Users As Act.Framework.Contacts.ContactList
    ''' <summary>
    ''' Load and RefreshUI branch on this value, so the caller should set it through the property
    ''' before the form loads.
    ''' </summary>
    Private _SelectedEntityType As EntityType = frmSelectGroupCompany.EntityType.Groups
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' True once the all-fields descriptors have been added to the list for the current type.
    ''' </summary>
    Private _AllFieldsAdded As Boolean = False


    ''' <summary>
    ''' Every query and descriptor lookup in this form goes through this instance, so it must be set
    ''' before Load runs.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Starts True so companies are first read with a direct query. If that query throws in Load,
    ''' it becomes False for the life of the form. It also decides how AddGroup, RemoveGroup and
    ''' RefreshUI treat the company selection.
    ''' </summary>
    Private UseSQL As Boolean = True

    ''' <summary>
    ''' Stores the framework and the name before InitializeComponent, then styles the available grid
    ''' for filtering and incremental search. The all-fields checkbox is hidden, so RefreshUI
    ''' normally takes its column-hiding branch.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String)


        _EntityName = sEntityName
        Me.HostFramework = HostFramework
        InitializeComponent()

        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_Avaliable)
        GridEX_Avaliable.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        ' The filter row re-filters on each value change instead of waiting for the user to leave
        ' the cell.
        GridEX_Avaliable.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges

        GridEX_Avaliable.ScrollBars = Janus.Windows.GridEX.ScrollBars.Automatic
        GridEX_Avaliable.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        GridEX_Avaliable.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        ' Column 0 is whatever the designer created at this point; the SelectedEntityType setter
        ' points the search column at the name column for companies and groups.
        GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns(0)
        GridEX_Avaliable.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.RecordSelectorNewRecordToolTipText) = "Enter lookup on this line"
        uichkAllFields.Visible = False

    End Sub

    ''' <summary>
    ''' Set before showing to preselect users. After each change, RefreshUI replaces it with a
    ''' freshly queried list of the tagged contacts.
    ''' </summary>
    Public Property SelectedUsers() As Act.Framework.Contacts.ContactList
        Get
            Return _UserList
        End Get
        Set(ByVal value As Act.Framework.Contacts.ContactList)
            _UserList = value
        End Set
    End Property

    ''' <summary>
    ''' Set before showing to preselect companies. In SQL mode, AddGroup and RemoveGroup rebuild it
    ''' from IDs; otherwise RefreshUI rebuilds it from the tags.
    ''' </summary>
    Public Property SelectedCompanies() As Act.Framework.Companies.CompanyList
        Get
            Return _CompanyList
        End Get
        Set(ByVal value As Act.Framework.Companies.CompanyList)
            _CompanyList = value
        End Set
    End Property

    ''' <summary>
    ''' Set before showing to preselect groups. RefreshUI replaces it with the tagged groups each
    ''' time it runs.
    ''' </summary>
    Public Property SelectedGroups() As Act.Framework.Groups.GroupList
        Get
            Return _GroupList
        End Get
        Set(ByVal value As Act.Framework.Groups.GroupList)
            _GroupList = value
        End Set
    End Property


    Public Enum EntityType
        Companies = 0
        Groups = 1
        Users = 2
    End Enum

    ''' <summary>
    ''' Besides storing the type, the setter rebuilds the grid columns. The available grid gets a
    ''' brand-new root table, while the selected grid keeps its table and only loses its columns.
    ''' Setting it after Load has bound data would leave columns that do not match the bound list.
    ''' </summary>
    Public Property SelectedEntityType() As EntityType
        Get
            Return _SelectedEntityType
        End Get
        Set(ByVal value As EntityType)
            _SelectedEntityType = value
            GridEX_Avaliable.RootTable = New Janus.Windows.GridEX.GridEXTable
            GridEX_Avaliable.RootTable.Columns.Clear()
            GridEX_Selected.RootTable.Columns.Clear()

            Select Case value
                Case EntityType.Users

                    ' For users, Load later calls RetrieveStructure and RefreshUI calls it on the
                    ' selected grid too, so these columns are replaced by ones generated from the
                    ' lists' descriptors.
                    Dim col1 As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    col1.Caption = "Name"
                    col1.DataMember = "TBL_CONTACTS.FULLNAME"
                    col1.AutoComplete = True
                    col1.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(col1)

                    Dim col2 As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    col2.Caption = "Name"
                    col2.AutoComplete = True
                    col2.DataMember = "TBL_CONTACTS.FULLNAME"
                    col2.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(col2)


                Case EntityType.Companies
                    ' The selected grid binds the framework field name because SelectedCompanies
                    ' is always a framework company list.
                    Dim col1 As New Janus.Windows.GridEX.GridEXColumn("TBL_COMPANY.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    col1.Caption = "Name"
                    col1.DataMember = "TBL_COMPANY.NAME"
                    col1.AutoComplete = True
                    col1.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(col1)

                    ' Available columns keep the TBL_COMPANY.* keys that RefreshUI and the sort
                    ' key match on. Their DataMember values COMPANY and DESCRIPTION are the
                    ' aliases used by the SQL query in Load.
                    Dim col2 As New Janus.Windows.GridEX.GridEXColumn("TBL_COMPANY.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    col2.Caption = "Name"
                    col2.AutoComplete = True
                    col2.DataMember = "COMPANY"
                    col2.Width = 175

                    Dim col3 As New Janus.Windows.GridEX.GridEXColumn("TBL_COMPANY.DESCRIPTION", Janus.Windows.GridEX.ColumnType.Text)
                    col3.Caption = "Description"
                    col3.AutoComplete = True
                    col3.DataMember = "DESCRIPTION"
                    col3.Width = 175

                    GridEX_Avaliable.RootTable.Columns.Add(col2)
                    GridEX_Avaliable.RootTable.Columns.Add(col3)
                    ' The initial sort is ascending by the name column, looked up by its key.
                    ' Incremental search then runs on the same column.
                    GridEX_Avaliable.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(GridEX_Avaliable.RootTable.Columns("TBL_COMPANY.NAME"), Janus.Windows.GridEX.SortOrder.Ascending))
                    GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns("TBL_COMPANY.NAME")
                    GridEX_Avaliable.Row = -2
                    ' Puts the current cell on the first column and gives the grid focus, so
                    ' typing starts on the name column.
                    GridEX_Avaliable.CurrentColumn = GridEX_Avaliable.RootTable.Columns(0)
                    GridEX_Avaliable.Focus()

                Case EntityType.Groups
                    ' Both grids bind TBL_GROUP.NAME, which is the descriptor name that Load and
                    ' RefreshUI add to the group lists.
                    Dim col1 As New Janus.Windows.GridEX.GridEXColumn("TBL_GROUP.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    col1.Caption = "Name"
                    col1.AutoComplete = True
                    col1.DataMember = "TBL_GROUP.NAME"
                    col1.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(col1)

                    Dim col2 As New Janus.Windows.GridEX.GridEXColumn("TBL_GROUP.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    col2.Caption = "Name"
                    col2.AutoComplete = True
                    col2.DataMember = "TBL_GROUP.NAME"
                    col2.Width = 175

                    Dim col4 As New Janus.Windows.GridEX.GridEXColumn("TBL_GROUP.DESCRIPTION", Janus.Windows.GridEX.ColumnType.Text)
                    col4.Caption = "Description"
                    col4.AutoComplete = True
                    col4.DataMember = "TBL_GROUP.DESCRIPTION"
                    col4.Width = 175

                    GridEX_Avaliable.RootTable.Columns.Add(col2)
                    GridEX_Avaliable.RootTable.Columns.Add(col4)
                    ' Groups get the same ascending name sort and name search column as companies.
                    GridEX_Avaliable.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(GridEX_Avaliable.RootTable.Columns("TBL_GROUP.NAME"), Janus.Windows.GridEX.SortOrder.Ascending))
                    GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns("TBL_GROUP.NAME")


            End Select
        End Set
    End Property

    ''' <summary>
    ''' The window title comes from the enum name, so EntityType.Companies gives "Select Companies".
    ''' Any exception here is logged and not shown to the user.
    ''' </summary>
    Private Sub frmSelectGroupCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Cursor.Current = Cursors.WaitCursor

            Me.Text = "Select " & SelectedEntityType.ToString()

            Select Case SelectedEntityType
                Case EntityType.Users

                    ' All nine descriptor adds share one Try. If one lookup throws, the ones
                    ' before it stay and the ones after it are skipped, and loading continues with
                    ' whatever was added.
                    _Users = Gallanex.Common.Classes.Users.GetUsersAsContactList(HostFramework)
                    Try
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.ISUSER", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.COMPANYNAME", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.CATEGORY", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True))
                        _Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True))

                    Catch ex As Exception

                    End Try
                    ' The list is bound first and the preselection is then tagged on it.
                    ' RetrieveStructure regenerates the columns from the list's descriptors,
                    ' replacing the ones built by the setter.
                    GridEX_Avaliable.DataSource = _Users
                    If Not SelectedUsers Is Nothing Then
                        _Users.TaggedItems.Add(SelectedUsers)
                    End If
                    GridEX_Avaliable.RetrieveStructure()
                    GridEX_Avaliable.Refetch()

                Case EntityType.Groups

                    ' Groups are fetched sorted ascending by name. The NAME descriptor is added
                    ' outside a Try, so a failure there falls to the outer handler and is logged.
                    ' DESCRIPTION is optional.
                    _Groups = HostFramework.Groups.GetGroups(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)})

                    _Groups.FieldDescriptors.Add(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True))
                    Try
                        _Groups.FieldDescriptors.Add(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.DESCRIPTION", True))
                    Catch ex As Exception

                    End Try

                    GridEX_Avaliable.DataSource = _Groups

                    ' Tagging the preselected groups makes them show up when RefreshUI queries the
                    ' tagged groups.
                    If Not SelectedGroups Is Nothing Then
                        _Groups.TaggedItems.Add(SelectedGroups)
                    End If

                Case EntityType.Companies

                    ' The descriptors are looked up here for their Alias, the physical column
                    ' name, which is spliced into the SQL below.
                    Dim oColCOMPANY As Act.Framework.Companies.CompanyFieldDescriptor = CType(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True), Act.Framework.Companies.CompanyFieldDescriptor)
                    Dim oColDESCRIPTION As Act.Framework.Companies.CompanyFieldDescriptor = CType(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.DESCRIPTION", True), Act.Framework.Companies.CompanyFieldDescriptor)
                    If UseSQL = True Then
                        ' Add all and Remove all are hidden in SQL mode because they work on the
                        ' tags of _Companies, which this path never loads.
                        uiBtnremoveAll.Visible = False
                        uiBtnAddAll.Visible = False
                        Try
                            ' The query must return the company ID as its first column, because
                            ' AddGroup reads ItemArray(0) as a Guid. The aliases COMPANY and
                            ' DESCRIPTION must match the DataMember values of the available
                            ' columns. A preloaded SelectedCompanies is not tagged here; RefreshUI
                            ' binds it directly.
                            Dim ds_Companys As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.None, "SELECT COMPANY.Companyid, [COMPANY].[" + oColCOMPANY.Alias + "] as COMPANY, [COMPANY].[" + oColDESCRIPTION.Alias + "] as DESCRIPTION FROM company ORDER BY COMPANY")
                            GridEX_Avaliable.DataSource = ds_Companys.Tables(0)
                        Catch ex As Exception
                            ' Any failure of the query switches to the framework path. The If
                            ' below then runs within the same Load.
                            UseSQL = False
                        End Try
                    End If

                    If UseSQL = False Then

                        uiBtnremoveAll.Visible = True
                        uiBtnAddAll.Visible = True
                        ' The fallback mirrors the groups path: the list is sorted by name, NAME
                        ' is required, DESCRIPTION is optional, and the preselection is tagged.
                        ' The Add all and Remove all buttons are shown again.
                        _Companies = HostFramework.Companies.GetCompanies(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)})
                        _Companies.FieldDescriptors.Add(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True))
                        Try
                            _Companies.FieldDescriptors.Add(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.DESCRIPTION", True))
                        Catch ex As Exception

                        End Try
                        GridEX_Avaliable.DataSource = _Companies
                        If Not SelectedCompanies Is Nothing Then
                            _Companies.TaggedItems.Add(SelectedCompanies)
                        End If
                    End If

            End Select

            ' Runs once the data is bound, so the selected grid shows any preselection straight
            ' away.
            RefreshUI()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_Load")
        End Try

    End Sub

    ''' <summary>
    ''' Only re-applies the column layout and the selection through RefreshUI.
    ''' </summary>
    Private Sub uichkAllFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        RefreshUI()

    End Sub

    ''' <summary>
    ''' Does two jobs after every change. It shows or hides the available columns according to the
    ''' checkbox, then rebuilds the selected list and rebinds the selected grid. Errors are logged,
    ''' not shown.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            ' Checked: every framework descriptor not already present is appended once, skipping
            ' the two the list already has. Users also skip any descriptor HasFieldDescriptor
            ' already finds. The columns are then regenerated from the descriptors, with
            ' auto-resize off so that the wide table scrolls.
            If uichkAllFields.Checked = True Then

                ' Show all user fields to the avaliable columns
                If Not (HostFramework Is Nothing) AndAlso Not _AllFieldsAdded Then
                    Select Case SelectedEntityType
                        Case EntityType.Users
                            For Each df As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                                Select Case df.Name
                                    Case "TBL_CONTACT.COMPANYNAME", "TBL_CONTACT.FULLNAME"
                                    Case Else
                                        If Not frmSelectContacts.HasFieldDescriptor(_Users, df.Name) Then _Users.FieldDescriptors.Add(df)
                                End Select
                            Next
                        Case EntityType.Groups
                            For Each df As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors()
                                Select Case df.Name
                                    Case "TBL_GROUP.DESCRIPTION", "TBL_GROUP.NAME"
                                    Case Else
                                        _Groups.FieldDescriptors.Add(df)
                                End Select
                            Next
                        Case EntityType.Companies
                            For Each df As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors()
                                Select Case df.Name
                                    Case "TBL_COMPANY.DESCRIPTION", "TBL_COMPANY.NAME"
                                    Case Else
                                        _Companies.FieldDescriptors.Add(df)
                                End Select
                            Next
                    End Select
                    _AllFieldsAdded = True
                End If

                ' Clearing before RetrieveStructure drops the columns built by the setter, so each
                ' descriptor maps to exactly one generated column.
                GridEX_Avaliable.RootTable.Columns.Clear()

                GridEX_Avaliable.RetrieveStructure()
                GridEX_Avaliable.ColumnAutoResize = False

            Else

                ' Unchecked: the columns stay bound, but every one whose key is not in the short
                ' list for the type is hidden.
                Select Case SelectedEntityType
                    Case EntityType.Users
                        ' Hide Columns
                        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            Select Case col.Key
                                Case "TBL_CONTACT.FULLNAME", "TBL_CONTACT.COMPANYNAME", "TBL_CONTACT.ISUSER"
                                    col.Visible = True
                                    ' ISUSER is shown as a narrow, fixed-width image column with
                                    ' no caption, using image 0 of the grid's image list.
                                    If col.Key = "TBL_CONTACT.ISUSER" Then
                                        col.Width = 20
                                        col.Caption = ""
                                        col.ImageIndex = 0
                                        col.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                        col.AllowSize = False
                                    End If

                                Case Else
                                    col.Visible = False
                            End Select
                        Next
                    Case EntityType.Groups
                        ' Hide Columns
                        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            Select Case col.Key
                                Case "TBL_GROUP.NAME", "TBL_GROUP.DESCRIPTION"
                                    col.Visible = True
                                Case Else
                                    col.Visible = False
                            End Select
                        Next
                    Case EntityType.Companies
                        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            Select Case col.Key
                                Case "TBL_COMPANY.NAME", "TBL_COMPANY.DESCRIPTION"
                                    col.Visible = True
                                    ' For companies the filter row matches prefixes, so typing
                                    ' "Ma" keeps only names or descriptions that start with "Ma".
                                    col.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.BeginsWith
                                Case Else
                                    col.Visible = False
                            End Select
                        Next
                End Select
                ' With the columns trimmed, auto-resize is turned back on so the visible columns
                ' fill the grid width.
                GridEX_Avaliable.ColumnAutoResize = True

            End If

            ' Users and groups are recomputed from the tags on the available list each time.
            ' Companies are recomputed from tags when loaded through the framework; in SQL mode
            ' they bind whatever SelectedCompanies currently holds.
            Select Case SelectedEntityType
                Case EntityType.Users
                    ' Each call gets a new list of the tagged contacts, sorted by full name.
                    ' FULLNAME is added so the Name column has data. Only the users branch
                    ' regenerates and refetches the selected grid's columns.
                    SelectedUsers = HostFramework.Contacts.GetTaggedContacts(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Users)
                    SelectedUsers.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    GridEX_Selected.DataSource = SelectedUsers
                    GridEX_Selected.RetrieveStructure()
                    GridEX_Selected.Refetch()
                Case EntityType.Groups
                    ' Groups are rebuilt from tags the same way. The selected grid keeps the
                    ' column built by the setter, which binds TBL_GROUP.NAME.
                    SelectedGroups = HostFramework.Groups.GetTaggedGroups(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Groups)
                    SelectedGroups.FieldDescriptors.Add(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True))
                    GridEX_Selected.DataSource = SelectedGroups
                Case EntityType.Companies
                    If UseSQL = False Then
                        ' Only the framework path derives the selection from tags. In SQL mode,
                        ' AddGroup and RemoveGroup assign SelectedCompanies themselves.
                        SelectedCompanies = HostFramework.Companies.GetTaggedCompanies(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Companies)
                    End If
                    ' In SQL mode SelectedCompanies is Nothing until the first company is added,
                    ' and the grid is then bound to Nothing.
                    If Not SelectedCompanies Is Nothing Then
                        SelectedCompanies.FieldDescriptors.Add(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True))
                    End If

                    GridEX_Selected.DataSource = SelectedCompanies
            End Select


        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try

    End Sub

    ''' <summary>
    ''' A double-click on the available grid adds the selected rows, and a double-click on the
    ''' selected grid removes them.
    ''' </summary>
    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        AddGroup()
    End Sub

    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        RemoveGroup()
    End Sub

    ''' <summary>
    ''' Acts on each row selected in the available grid. Users, groups and framework companies are
    ''' tagged on their available list. SQL companies are handled by rebuilding SelectedCompanies
    ''' from IDs.
    ''' </summary>
    Private Sub AddGroup()
        Try

            Select Case SelectedEntityType
                Case EntityType.Users
                    For Each oRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Users.TaggedItems.Add(oRow.GetRow().DataRow)
                    Next

                Case EntityType.Groups
                    For Each oRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Groups.TaggedItems.Add(oRow.GetRow().DataRow)
                    Next
                Case EntityType.Companies
                    For Each oRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        If UseSQL = True Then
                            ' For each row, an ID array is built with the new company first and
                            ' the current selection after it. For example, with two companies
                            ' already selected, the array holds three IDs. Because
                            ' SelectedCompanies is reassigned inside the loop, later rows include
                            ' the companies added by earlier ones.
                            Dim oAdd(0) As Guid
                            Dim i As Integer = 1
                            ' ItemArray(0) is Companyid from the query in Load. It goes through a
                            ' string into a Guid, and a value that is not a GUID throws into the
                            ' handler below.
                            oAdd(0) = New Guid(CType(oRow.GetRow.DataRow, DataRowView).Row.ItemArray(0).ToString())
                            If Not SelectedCompanies Is Nothing Then
                                For Each c As Act.Framework.Companies.Company In SelectedCompanies
                                    ReDim Preserve oAdd(i)
                                    oAdd(i) = c.ID
                                    i = i + 1
                                Next
                            End If
                            SelectedCompanies = Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, oAdd)
                        Else
                            _Companies.TaggedItems.Add(oRow.GetRow().DataRow)
                        End If

                    Next
            End Select
            ' RefreshUI sits inside the Try, so a failing add shows the error and leaves the
            ' selected grid as it was.
            RefreshUI()
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Acts on each row selected in the selected grid. Tagged types are untagged. In SQL mode,
    ''' SelectedCompanies is re-fetched from the IDs of every company except the row's, with IDs
    ''' compared as strings. For example, removing the middle one of three leaves an array of two.
    ''' </summary>
    Private Sub RemoveGroup()
        Try

            Select Case SelectedEntityType
                Case EntityType.Users

                    For Each oRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Users.TaggedItems.Remove(oRow.GetRow().DataRow)
                    Next

                Case EntityType.Groups

                    For Each oRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Groups.TaggedItems.Remove(oRow.GetRow().DataRow)
                    Next
                Case EntityType.Companies
                    For Each oRow As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        If UseSQL = True Then
                            Dim oAdd() As Guid
                            Dim i As Integer = 0
                            ReDim oAdd(0)
                            For Each c As Act.Framework.Companies.Company In SelectedCompanies
                                If oRow.GetRow.DataRow.ID.ToString <> c.ID.ToString Then
                                    ReDim Preserve oAdd(i)
                                    oAdd(i) = c.ID
                                    i = i + 1
                                End If
                            Next

                            SelectedCompanies = Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, oAdd)

                        Else
                            _Companies.TaggedItems.Remove(oRow.GetRow().DataRow)
                        End If
                    Next
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        ' Unlike AddGroup, the refresh runs after the Try, so the selected grid is rebuilt even
        ' when a removal fails.
        RefreshUI()

    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        AddGroup()

    End Sub


    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        RemoveGroup()

    End Sub

    ''' <summary>
    ''' Tags the data row of every row the available grid reports, for the current type. The button
    ''' is visible only when the company list comes from the framework, so _Companies is loaded
    ''' whenever this runs for companies.
    ''' </summary>
    Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
        Try
            Dim oRow As Janus.Windows.GridEX.GridEXRow

            For i As Integer = 0 To GridEX_Avaliable.RowCount - 1
                oRow = GridEX_Avaliable.GetRow(i)
                Select Case SelectedEntityType
                    Case EntityType.Users
                        _Users.TaggedItems.Add(oRow.DataRow)
                    Case EntityType.Groups
                        _Groups.TaggedItems.Add(oRow.DataRow)
                    Case EntityType.Companies
                        _Companies.TaggedItems.Add(oRow.DataRow)
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        RefreshUI()

    End Sub

    ''' <summary>
    ''' Clears every tag on the current type's available list. RefreshUI then rebuilds an empty
    ''' selection from the tags. There is no Try here, so an exception leaves this handler.
    ''' </summary>
    Private Sub uiBtnremoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnremoveAll.Click

        Select Case SelectedEntityType
            Case EntityType.Users
                _Users.TaggedItems.Clear()
            Case EntityType.Groups
                _Groups.TaggedItems.Clear()
            Case EntityType.Companies
                _Companies.TaggedItems.Clear()
        End Select

        RefreshUI()

    End Sub

End Class
