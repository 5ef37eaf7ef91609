' Lets the user move Users, Companies or Groups from an Available grid to a Selected grid, with
' the full list's tagged items as the record of what is chosen. The caller builds the form with a
' framework, sets SelectedEntityType, which rebuilds the grid columns, and may preset the matching
' Selected property. Load fetches the full list sorted by name, adds its field descriptors, tags
' any preset items and calls RefreshUI. The add, remove, add-all and remove-all actions and the
' all-fields checkbox each change tags or descriptors and then pass through RefreshUI. RefreshUI
' shows or hides columns and rebuilds the Selected list from the tagged items, so the Selected
' property for the chosen type ends up holding the final choice.
Imports System.ComponentModel

Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports Act.Framework.Entities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Contacts

Imports Act.Framework.ActFramework

Public Class frmSelectGroupCompany
    Inherits FormGallanex

    '---------------------------------------------------------------------------------
    ' Private vars
    '---------------------------------------------------------------------------------
    Private _CompanyList As CompanyList
    ''' <summary>
    ''' _UserList, _GroupList and _CompanyList back the public Selected properties: a preset from
    ''' the caller on the way in, and a list that each RefreshUI rebuilds from the tagged items on
    ''' the way out.
    ''' </summary>
    Private _GroupList As GroupList
    Private _UserList As ContactList
    ''' <summary>
    ''' _Users, _Companies and _Groups hold the full list loaded for the current type, and their
    ''' TaggedItems are what the add and remove handlers change. Load fills only the one that
    ''' matches SelectedEntityType, and the other two stay Nothing.
    ''' </summary>
    Private _Companies As CompanyList
    Private _Groups As GroupList
    Private _Users As ContactList
    ''' <summary>
    ''' This initializer does not run the property setter, so the grid columns for this default type
    ''' are not rebuilt until SelectedEntityType is assigned.
    ''' </summary>
    Private _SelectedEntityType As EntityType = EntityType.Groups
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' True once the all-fields descriptors have been added to the list for the current type.
    ''' </summary>
    Private _AllFieldsAdded As Boolean = False
    ''' <summary>
    ''' Set by the constructor. Load and RefreshUI fetch every list and look up every field
    ''' descriptor through this framework.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework

    '---------------------------------------------------------------------------------
    '
    ' This form allows you to select Users, Companies or Groups.
    '
    '---------------------------------------------------------------------------------
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String)
        ' The grid settings below must follow InitializeComponent, because the grids are created
        ' by the designer code it runs.
        MyBase.New()

        _EntityName = sEntityName
        Me.HostFramework = HostFramework

        InitializeComponent()

        ' The filter row applies each value as soon as it changes, and incremental typing search
        ' is off. The search column starts as the first designer column, and the
        ' SelectedEntityType setter replaces it for companies and groups.
        GridEX_Avaliable.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        GridEX_Avaliable.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
        GridEX_Avaliable.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
        GridEX_Avaliable.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        GridEX_Avaliable.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns(0)

        ' This handler is wired here rather than with Handles. Each toggle re-runs RefreshUI,
        ' which adds the extra descriptors once and after that only rebuilds, shows or hides
        ' columns.
        AddHandler Me.uichkAllFields.CheckedChanged, AddressOf uichkAllFields_CheckedChanged
    End Sub

    '---------------------------------------------------------------------------------
    ' Public Properties
    '---------------------------------------------------------------------------------
    Public Property SelectedUsers() As ContactList
        Get
            ' Set this before Load to pre-tag users. Every RefreshUI replaces it with a new list
            ' fetched from the tagged contacts, so reading it after the form closes gives the
            ' current choice.
            Return _UserList
        End Get
        Set(ByVal Value As ContactList)
            _UserList = Value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as SelectedUsers, but for companies: the caller's preset on input,
    ''' replaced by the tagged companies on each RefreshUI.
    ''' </summary>
    Public Property SelectedCompanies() As CompanyList
        Get
            Return _CompanyList
        End Get
        Set(ByVal Value As CompanyList)
            _CompanyList = Value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as SelectedUsers, but for groups: the caller's preset on input, replaced
    ''' by the tagged groups on each RefreshUI.
    ''' </summary>
    Public Property SelectedGroups() As GroupList
        Get
            Return _GroupList
        End Get
        Set(ByVal Value As GroupList)
            _GroupList = Value
        End Set
    End Property

    '---------------------------------------------------------------------------------
    '   Property Changes the selected entity per the index
    '---------------------------------------------------------------------------------
    Public Property SelectedEntityType() As EntityType
        Get
            Return _SelectedEntityType
        End Get
        Set(ByVal Value As EntityType)
            ' Setting the type wipes the columns of both grids and rebuilds them for that type, so
            ' assign it before the form loads. Load and RefreshUI both branch on the value stored
            ' here.
            _SelectedEntityType = Value
            GridEX_Avaliable.RootTable.Columns.Clear()
            GridEX_Selected.RootTable.Columns.Clear()

            ' Each branch adds one Name column to the Selected grid. Companies and groups also get
            ' Name and Description columns on the Available grid, sorted ascending by name. Users
            ' get only a name column.
            Select Case Value
                Case EntityType.Users
                    Dim selectedName As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    selectedName.Caption = "Name"
                    selectedName.DataMember = "TBL_CONTACTS.FULLNAME"
                    selectedName.AutoComplete = True
                    selectedName.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(selectedName)

                    Dim name As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    name.Caption = "Name"
                    name.AutoComplete = True
                    name.DataMember = "TBL_CONTACTS.FULLNAME"
                    name.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(name)
                    Exit Select

                Case EntityType.Companies
                    Dim CoName As New Janus.Windows.GridEX.GridEXColumn("TBL_COMPANY.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    CoName.Caption = "Name"
                    CoName.DataMember = "TBL_COMPANY.NAME"
                    CoName.AutoComplete = True
                    CoName.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(CoName)

                    Dim name As New Janus.Windows.GridEX.GridEXColumn("TBL_COMPANY.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    name.Caption = "Name"
                    name.AutoComplete = True
                    name.DataMember = "TBL_COMPANY.NAME"
                    name.Width = 175

                    Dim descr As New Janus.Windows.GridEX.GridEXColumn("TBL_COMPANY.DESCRIPTION", Janus.Windows.GridEX.ColumnType.Text)
                    descr.Caption = "Description"
                    descr.AutoComplete = True
                    descr.DataMember = "TBL_COMPANY.DESCRIPTION"
                    descr.Width = 175

                    GridEX_Avaliable.RootTable.Columns.Add(name)
                    GridEX_Avaliable.RootTable.Columns.Add(descr)

                    ' The sort key and the search column look up the Name column by its key, so
                    ' these lines must come after the Add calls above.
                    GridEX_Avaliable.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(GridEX_Avaliable.RootTable.Columns("TBL_COMPANY.NAME"), Janus.Windows.GridEX.SortOrder.Ascending))
                    GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns("TBL_COMPANY.NAME")
                    Exit Select

                Case EntityType.Groups
                    Dim selectedname As New Janus.Windows.GridEX.GridEXColumn("TBL_GROUP.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    selectedname.Caption = "Name"
                    selectedname.AutoComplete = True
                    selectedname.DataMember = "TBL_GROUP.NAME"
                    selectedname.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(selectedname)

                    Dim name As New Janus.Windows.GridEX.GridEXColumn("TBL_GROUP.NAME", Janus.Windows.GridEX.ColumnType.Text)
                    name.Caption = "Name"
                    name.AutoComplete = True
                    name.DataMember = "TBL_GROUP.NAME"
                    name.Width = 175

                    Dim descr As New Janus.Windows.GridEX.GridEXColumn("TBL_GROUP.DESCRIPTION", Janus.Windows.GridEX.ColumnType.Text)
                    descr.Caption = "Description"
                    descr.AutoComplete = True
                    descr.DataMember = "TBL_GROUP.DESCRIPTION"
                    descr.Width = 175

                    GridEX_Avaliable.RootTable.Columns.Add(name)
                    GridEX_Avaliable.RootTable.Columns.Add(descr)

                    GridEX_Avaliable.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(GridEX_Avaliable.RootTable.Columns("TBL_GROUP.NAME"), Janus.Windows.GridEX.SortOrder.Ascending))
                    GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns("TBL_GROUP.NAME")
                    Exit Select
            End Select
        End Set
    End Property

    '---------------------------------------------------------------------------------
    ' Form Code
    '---------------------------------------------------------------------------------
    Private Sub frmSelectGroupCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The title comes from the enum name; for example, EntityType.Groups gives "Select
            ' Groups".
            Me.Text = "Select " & Me.SelectedEntityType.ToString()

            'Load the Smart List
            Select Case SelectedEntityType
                Case EntityType.Users
                    ' Users come from a helper as a contact list. The descriptors added next
                    ' decide which fields can become grid columns once RetrieveStructure runs.
                    _Users = Gallanex.Common.Classes.Users.GetUsersAsContactList(Me.HostFramework)
                    ' If any descriptor lookup throws, the adds after it are skipped, but the list
                    ' still loads with the descriptors added before the failure.
                    Try
                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.ISUSER", True))
                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.COMPANYNAME", True))
                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.CATEGORY", True))

                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True))

                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True))
                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True))
                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True))
                        _Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True))
                    Catch ex As Exception
                        'allow to continue
                    End Try
                    GridEX_Avaliable.DataSource = _Users
                    'Add the Tagged list

                    If Me.SelectedUsers IsNot Nothing Then
                        ' The caller's preset users are tagged on the freshly fetched list, so
                        ' RefreshUI lists them in the Selected grid.
                        _Users.TaggedItems.Add(Me.SelectedUsers)
                    End If
                    ' Only the users case builds the Available columns from the data source here.
                    ' For groups and companies, the columns built by the SelectedEntityType setter
                    ' stay in place unless all fields is checked.
                    GridEX_Avaliable.RetrieveStructure()
                    GridEX_Avaliable.Refetch()

                Case EntityType.Groups
                    ' Groups are fetched sorted ascending by name. The Name descriptor is added
                    ' outside the inner try, so a failure there reaches the outer handler and
                    ' skips RefreshUI. A failed Description lookup is ignored.
                    _Groups = Me.HostFramework.Groups.GetGroups(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(Me.HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)})

                    _Groups.FieldDescriptors.Add(Me.HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True))
                    Try
                        _Groups.FieldDescriptors.Add(Me.HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.DESCRIPTION", True))
                    Catch ex As Exception
                    End Try
                    GridEX_Avaliable.DataSource = _Groups
                    'Add the Tagged list
                    If Me.SelectedGroups IsNot Nothing Then
                        _Groups.TaggedItems.Add(Me.SelectedGroups)
                    End If

                Case EntityType.Companies
                    ' Follows the same pattern as groups. A failure adding Name skips RefreshUI,
                    ' while a failure adding Description is swallowed.
                    _Companies = Me.HostFramework.Companies.GetCompanies(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(Me.HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)})
                    _Companies.FieldDescriptors.Add(Me.HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True))
                    Try
                        _Companies.FieldDescriptors.Add(Me.HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.DESCRIPTION", True))
                    Catch ex As Exception
                    End Try
                    GridEX_Avaliable.DataSource = _Companies
                    'Add the Tagged list
                    If Me.SelectedCompanies IsNot Nothing Then
                        _Companies.TaggedItems.Add(Me.SelectedCompanies)
                    End If
            End Select
            ' Runs once the list for the type is bound, so it can set column visibility and fill
            ' the Selected grid from the tagged items.
            RefreshUI()

        Catch ex As Exception
            ' Errors are logged rather than shown, so the form can still open with an empty or
            ' partly built grid.
            LogError.Write(ex, "frmSelectGroupCompany_Load")
        End Try
    End Sub

    Private Sub uichkAllFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Works in two stages. First it lays out the Available grid's columns according to the
    ''' all-fields checkbox. Then it rebuilds the Selected list from the items tagged on the current
    ''' full list.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            If Me.uichkAllFields.Checked() Then
                ' Descriptors are added only on the first checked pass. _AllFieldsAdded is never
                ' reset here, so later toggles only rebuild or hide the columns already available.
                If Me.HostFramework IsNot Nothing AndAlso Not _AllFieldsAdded Then
                    'loop through and add to the grid
                    Select Case SelectedEntityType
                        Case EntityType.Users
                            ' FULLNAME and COMPANYNAME, and any other field Load already added,
                            ' are skipped.
                            For Each field As ContactFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors()
                                ' And evaluates both name tests, and AndAlso then skips the
                                ' HasFieldDescriptor lookup whenever either name matched.
                                If Not (field.Name = "TBL_CONTACT.COMPANYNAME") And Not (field.Name = "TBL_CONTACT.FULLNAME") AndAlso Not frmSelectContacts.HasFieldDescriptor(_Users, field.Name) Then
                                    _Users.FieldDescriptors.Add(field)
                                End If
                            Next
                        Case EntityType.Groups
                            For Each field As GroupFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors()
                                ' Only Name and Description, the two descriptors Load added for
                                ' this type, are left out of this loop.
                                If Not (field.Name = "TBL_GROUP.DESCRIPTION") And Not (field.Name = "TBL_GROUP.NAME") Then
                                    _Groups.FieldDescriptors.Add(field)
                                End If
                            Next
                        Case EntityType.Companies
                            For Each field As CompanyFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors()
                                ' Same rule as for groups: every company field except the Name and
                                ' Description that Load added is appended.
                                If Not (field.Name = "TBL_COMPANY.DESCRIPTION") And Not (field.Name = "TBL_COMPANY.NAME") Then
                                    _Companies.FieldDescriptors.Add(field)
                                End If

                            Next
                    End Select
                    ' This is set even if the loop above was skipped or empty, so the descriptors
                    ' are never added a second time.
                    _AllFieldsAdded = True
                End If

                ' On every checked pass the columns are cleared and rebuilt from all descriptors.
                ' Auto-resize is turned off so the many columns keep their widths and scroll
                ' sideways.
                GridEX_Avaliable.RootTable.Columns.Clear()
                GridEX_Avaliable.RetrieveStructure()
                GridEX_Avaliable.ColumnAutoResize = False
            Else
                'Unhide only the ones we want
                Select Case SelectedEntityType
                    Case EntityType.Users
                        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            ' Only full name, company name and the user flag stay visible. The
                            ' flag becomes a fixed 20-pixel image column with no caption that
                            ' shows image 0.
                            If col.Key = "TBL_CONTACT.FULLNAME" Or col.Key = "TBL_CONTACT.COMPANYNAME" Or col.Key = "TBL_CONTACT.ISUSER" Then
                                col.Visible = True
                                If col.Key = "TBL_CONTACT.ISUSER" Then
                                    col.Width = 20
                                    col.Caption = ""
                                    col.ImageIndex = 0

                                    col.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                    col.AllowSize = False
                                End If
                            Else
                                col.Visible = False
                            End If
                        Next
                    Case EntityType.Groups
                        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            ' All columns except group name and description are hidden, including
                            ' any that a checked pass added earlier.
                            If col.Key = "TBL_GROUP.NAME" Or col.Key = "TBL_GROUP.DESCRIPTION" Then
                                col.Visible = True
                            Else
                                col.Visible = False
                            End If
                        Next
                    Case EntityType.Companies
                        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            If col.Key = "TBL_COMPANY.NAME" Or col.Key = "TBL_COMPANY.DESCRIPTION" Then
                                col.Visible = True
                            Else
                                col.Visible = False
                            End If
                        Next
                End Select
                ' With only a few columns visible, auto-resize stretches them to fill the grid's
                ' width.
                GridEX_Avaliable.ColumnAutoResize = True

            End If

            ' On every pass the Selected property is replaced with a new list of the items tagged
            ' on the full list, sorted ascending by name, and bound to the Selected grid. This is
            ' how adds and removes become visible.
            Select Case SelectedEntityType
                Case EntityType.Users
                    Me.SelectedUsers = Me.HostFramework.Contacts.GetTaggedContacts(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Users)
                    Me.SelectedUsers.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    GridEX_Selected.DataSource = Me.SelectedUsers
                    ' Only the users case rebuilds the Selected grid's columns from the data
                    ' source and refetches. Groups and companies keep the single column built by
                    ' the SelectedEntityType setter.
                    GridEX_Selected.RetrieveStructure()
                    Me.GridEX_Selected.Refetch()
                Case EntityType.Groups
                    Me.SelectedGroups = Me.HostFramework.Groups.GetTaggedGroups(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(Me.HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Groups)
                    Me.SelectedGroups.FieldDescriptors.Add(Me.HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True))
                    GridEX_Selected.DataSource = Me.SelectedGroups

                Case EntityType.Companies
                    Me.SelectedCompanies = Me.HostFramework.Companies.GetTaggedCompanies(New Act.Shared.Collections.SortCriteria() {New Act.Shared.Collections.SortCriteria(Me.HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Companies)
                    Me.SelectedCompanies.FieldDescriptors.Add(Me.HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True))
                    GridEX_Selected.DataSource = Me.SelectedCompanies
            End Select


        Catch ex As Exception
            ' Errors are logged rather than shown, so a failed refresh can leave the grids as they
            ' were before the call.
            LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the Available grid adds its highlighted rows, just like the Add button.
    ''' </summary>
    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        AddGroup()
    End Sub

    ''' <summary>
    ''' Double-clicking the Selected grid removes its highlighted rows, just like the Remove button.
    ''' </summary>
    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        RemoveGroup()
    End Sub

    ''' <summary>
    ''' Tags the data item behind each highlighted Available row on the full list for the current
    ''' type. It handles users and companies as well as groups.
    ''' </summary>
    Private Sub AddGroup()
        Try
            Select Case SelectedEntityType
                Case EntityType.Users
                    For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Users.TaggedItems.Add(row.GetRow.DataRow)
                    Next
                Case EntityType.Groups
                    For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Groups.TaggedItems.Add(row.GetRow.DataRow)
                    Next
                Case EntityType.Companies
                    For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Companies.TaggedItems.Add(row.GetRow.DataRow)
                    Next
            End Select
            ' This call is inside the try, so if tagging throws, the error is shown in a message
            ' box and the Selected grid is not refreshed.
            RefreshUI()

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Untags the data item behind each row highlighted in the Selected grid, removing it from the
    ''' full list's tagged items for the current type.
    ''' </summary>
    Private Sub RemoveGroup()
        Try
            Select Case SelectedEntityType
                Case EntityType.Users
                    For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Users.TaggedItems.Remove(row.GetRow.DataRow)
                    Next
                Case EntityType.Groups
                    For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Groups.TaggedItems.Remove(row.GetRow.DataRow)
                    Next
                Case EntityType.Companies
                    For Each row As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Companies.TaggedItems.Remove(row.GetRow.DataRow)
                    Next
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        ' This call is outside the try, so the grids refresh even when a remove fails partway and
        ' show whatever untagging succeeded.
        RefreshUI()
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        AddGroup()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        RemoveGroup()
    End Sub

    ''' <summary>
    ''' Tags the data item of every row index from 0 to RowCount - 1; for example, with RowCount 3
    ''' it tags rows 0, 1 and 2. When RowCount is 0 the loop body never runs. An exception stops the
    ''' loop but keeps the rows already tagged.
    ''' </summary>
    Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
        Try
            For i As Integer = 0 To GridEX_Avaliable.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = GridEX_Avaliable.GetRow(i)

                Select Case SelectedEntityType
                    Case EntityType.Users
                        _Users.TaggedItems.Add(row.DataRow)
                    Case EntityType.Groups
                        _Groups.TaggedItems.Add(row.DataRow)
                    Case EntityType.Companies
                        _Companies.TaggedItems.Add(row.DataRow)
                End Select

            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

        ' Outside the try, so the Selected grid is rebuilt even after a partial add-all.
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Clears every tag for the current type. Unlike the other handlers, this one has no try block.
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

    '---------------------------------------------------------------------------------
    '                                           Public Enumerations
    '---------------------------------------------------------------------------------
    Public Enum EntityType
        ''' <summary>
        ''' The members take the implicit values Companies 0, Groups 1 and Users 2. Their names also
        ''' build the form title through ToString.
        ''' </summary>
        Companies
        Groups
        Users
    End Enum

End Class
