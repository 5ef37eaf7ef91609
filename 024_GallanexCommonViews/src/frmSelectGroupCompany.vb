' Implements a dialog for picking users, groups or companies from the host ActFramework database.
' The full list is shown in GridEX_Avaliable and the chosen items in GridEX_Selected. The caller
' sets SelectedEntityType before the form loads, which builds the grid columns, and may set a
' Selected property to preselect items. On load the matching full list is fetched, bound to the
' left grid, and any preselected items are tagged on it, so that list's tags become the single
' record of the choice. Every add, remove or checkbox change edits those tags and calls RefreshUI,
' which rebuilds the Selected list from them and binds it to the right grid; the caller reads the
' result from that property.
Imports Act.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies

Public Class frmSelectGroupCompany

    ''' <summary>
    ''' Decides which framework list every Select Case in the form works on; only the branch for the
    ''' current value ever touches its fields.
    ''' </summary>
    Public Enum EntityType
        Companies
        Groups
        Users
    End Enum

    ''' <summary>
    ''' Result lists exposed through the Selected properties: they hold the caller's preselection
    ''' until load, then RefreshUI replaces them with the tagged items of the full list.
    ''' </summary>
    Private _CompanyList As CompanyList
    Private _GroupList As GroupList
    Private _UserList As ContactList

    ''' <summary>
    ''' Full lists fetched on load and bound to GridEX_Avaliable; their TaggedItems collection is
    ''' what Add, Remove, Add All and Remove All edit.
    ''' </summary>
    Private _Companies As CompanyList
    Private _Groups As GroupList
    Private _Users As ContactList
    ''' <summary>
    ''' The initializer assigns the field directly and does not run the property setter, so no
    ''' columns are built unless the caller sets SelectedEntityType.
    ''' </summary>
    Private _SelectedEntityType As EntityType = EntityType.Groups
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' True once the all-fields descriptors have been added to the list for the current type.
    ''' </summary>
    Private _AllFieldsAdded As Boolean = False


    ''' <summary>
    ''' Host Framework
    ''' </summary>
    Friend HostFramework As ActFramework

    ''' <summary>
    ''' Stores the framework before InitializeComponent, and configures GridEX_Avaliable only after
    ''' it, because the grid controls exist only once InitializeComponent has run.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal sEntityName As String)
        MyBase.New()
        _EntityName = sEntityName
        Me.HostFramework = HostFramework
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        GridEX_Avaliable.FilterMode = FilterMode.Automatic
        GridEX_Avaliable.FilterRowUpdateMode = FilterRowUpdateMode.WhenValueChanges
        GridEX_Avaliable.ScrollBars = ScrollBars.Both
        GridEX_Avaliable.IncrementalSearchMode = IncrementalSearchMode.OnStartsWith
        GridEX_Avaliable.IncrementalSearchMode = IncrementalSearchMode.OnStartsWith
        ' Uses whatever column the designer created first; for groups and companies the
        ' SelectedEntityType setter later points the search at the name column.
        GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns(0)
    End Sub


    ''' <summary>
    ''' Before the form loads, a list assigned here is tagged on the full list as the initial
    ''' choice; after each RefreshUI it returns a freshly built list of the tagged users.
    ''' </summary>
    Public Property SelectedUsers() As ContactList
        Get
            Return _UserList
        End Get
        Set(ByVal value As ContactList)
            _UserList = value
        End Set
    End Property

    Public Property SelectedCompanies() As CompanyList
        Get
            Return _CompanyList
        End Get
        Set(ByVal value As CompanyList)
            _CompanyList = value
        End Set
    End Property

    Public Property SelectedGroups() As GroupList
        Get
            Return _GroupList
        End Get
        Set(ByVal value As GroupList)
            _GroupList = value
        End Set
    End Property

    Public Property SelectedEntityType() As frmSelectGroupCompany.EntityType
        Get
            Return Me._SelectedEntityType
        End Get
        Set(ByVal value As frmSelectGroupCompany.EntityType)
            ' Both grids are cleared before the new columns are added, so switching type never
            ' leaves the previous type's columns behind.
            Me._SelectedEntityType = value
            GridEX_Avaliable.RootTable.Columns.Clear()
            GridEX_Selected.RootTable.Columns.Clear()
            Select Case value

                Case EntityType.Users
                    ' Users get only one name column on each grid, with no sort key or search
                    ' column set here.
                    Dim _UserSelected As New GridEXColumn("TBL_CONTACTS.FULLNAME")
                    _UserSelected.Caption = "Name"
                    _UserSelected.DataMember = "TBL_CONTACTS.FULLNAME"
                    _UserSelected.AutoComplete = True
                    _UserSelected.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(_UserSelected)
                    Dim _UserName As New GridEXColumn("TBL_CONTACTS.FULLNAME")
                    _UserName.Caption = "Name"
                    _UserName.AutoComplete = True
                    _UserName.DataMember = "TBL_CONTACTS.FULLNAME"
                    _UserName.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(_UserName)

                Case EntityType.Companies
                    Dim _CompanyColumn As New GridEXColumn("TBL_COMPANY.NAME")
                    _CompanyColumn.Caption = "Name"
                    _CompanyColumn.DataMember = "TBL_COMPANY.NAME"
                    _CompanyColumn.AutoComplete = True
                    _CompanyColumn.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(_CompanyColumn)
                    Dim _CompanyName As New GridEXColumn("TBL_COMPANY.NAME")
                    _CompanyName.Caption = "Name"
                    _CompanyName.AutoComplete = True
                    _CompanyName.DataMember = "TBL_COMPANY.NAME"
                    _CompanyName.Width = 175
                    Dim _Description As New GridEXColumn("TBL_COMPANY.DESCRIPTION")
                    _Description.Caption = "Description"
                    _Description.AutoComplete = True
                    _Description.DataMember = "TBL_COMPANY.DESCRIPTION"
                    _Description.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(_CompanyName)
                    GridEX_Avaliable.RootTable.Columns.Add(_Description)
                    ' Sorts the available grid by name ascending and makes name the
                    ' incremental-search column, so typing "Ac" jumps to the first name starting
                    ' with "Ac".
                    GridEX_Avaliable.RootTable.SortKeys.Add(New GridEXSortKey(GridEX_Avaliable.RootTable.Columns("TBL_COMPANY.NAME"), SortOrder.Ascending))
                    GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns("TBL_COMPANY.NAME")

                Case EntityType.Groups
                    Dim _GroupColumn As New GridEXColumn("TBL_GROUP.NAME")
                    _GroupColumn.Caption = "Name"
                    _GroupColumn.AutoComplete = True
                    _GroupColumn.DataMember = "TBL_GROUP.NAME"
                    _GroupColumn.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(_GroupColumn)

                    Dim _GroupName As New GridEXColumn("TBL_GROUP.NAME")
                    _GroupName.Caption = "Name"
                    _GroupName.AutoComplete = True
                    _GroupName.DataMember = "TBL_GROUP.NAME"
                    _GroupName.Width = 175
                    Dim _Description As New GridEXColumn("TBL_GROUP.DESCRIPTION")
                    _Description.Caption = "Description"
                    _Description.AutoComplete = True
                    _Description.DataMember = "TBL_GROUP.DESCRIPTION"
                    _Description.Width = 175

                    GridEX_Avaliable.RootTable.Columns.Add(_GroupName)
                    GridEX_Avaliable.RootTable.Columns.Add(_Description)
                    GridEX_Avaliable.RootTable.SortKeys.Add(New GridEXSortKey(GridEX_Avaliable.RootTable.Columns("TBL_GROUP.NAME"), SortOrder.Ascending))
                    GridEX_Avaliable.SearchColumn = GridEX_Avaliable.RootTable.Columns("TBL_GROUP.NAME")


            End Select

        End Set
    End Property

    ''' <summary>
    ''' Reads SelectedEntityType, so the caller must set it before showing the form. It fetches that
    ''' type's full list, adds the descriptors for the columns to show, binds the list and tags the
    ''' preselection before RefreshUI fills the right grid.
    ''' </summary>
    Private Sub frmSelectGroupCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Enum ToString gives the member name, e.g. EntityType.Companies yields the caption
            ' "Select Companies".
            Text = "Select " & SelectedEntityType.ToString
            Select Case SelectedEntityType

                Case EntityType.Users
                    _Users = Users.GetUsersAsContactList(HostFramework)
                    ' If any descriptor lookup throws, the ones after it are skipped and the list
                    ' keeps only those added so far; the form still loads.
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
                        'ignore
                    End Try
                    ' The list is bound first and the caller's preselection is then tagged on it,
                    ' so those items start out in the right grid.
                    GridEX_Avaliable.DataSource = _Users
                    If Not SelectedUsers Is Nothing Then
                        _Users.TaggedItems.Add(SelectedUsers)
                    End If
                    ' Only the users branch rebuilds the available grid's columns from the list's
                    ' descriptors; groups and companies keep the columns created by the
                    ' SelectedEntityType setter.
                    GridEX_Avaliable.RetrieveStructure()
                    GridEX_Avaliable.Refetch()

                Case EntityType.Groups
                    _Groups = HostFramework.Groups.GetGroups(New SortCriteria() {New SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)})
                    ' Name is added outside the inner Try, so a failure here goes to the outer
                    ' handler: it is logged and RefreshUI does not run. Description is optional
                    ' and its failure is ignored.
                    _Groups.FieldDescriptors.Add(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True))
                    Try
                        _Groups.FieldDescriptors.Add(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.DESCRIPTION", True))
                    Catch ex As Exception

                    End Try
                    GridEX_Avaliable.DataSource = _Groups
                    If Not SelectedGroups Is Nothing Then
                        _Groups.TaggedItems.Add(SelectedGroups)
                    End If

                Case EntityType.Companies
                    _Companies = HostFramework.Companies.GetCompanies(New SortCriteria() {New SortCriteria(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)})
                    _Companies.FieldDescriptors.Add(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True))
                    Try
                        _Companies.FieldDescriptors.Add(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.DESCRIPTION", True))
                    Catch ex As Exception

                    End Try
                    GridEX_Avaliable.DataSource = _Companies
                    If Not SelectedCompanies Is Nothing Then
                        _Companies.TaggedItems.Add(SelectedCompanies)
                    End If

            End Select

            ' Runs once here so the right grid reflects any preselected items as soon as the form
            ' opens.
            RefreshUI()
        Catch ex As Exception
            ' Load errors are logged rather than shown, and the form still opens, possibly with
            ' empty grids.
            LogError.Write(ex, "frmSelectGroupCompany_Load")
        End Try
    End Sub

    ''' <summary>
    ''' When selects for display all fields checkbox.
    ''' Add/Remove Fields
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub uichkAllFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uichkAllFields.CheckedChanged
        RefreshUI()

    End Sub

    ''' <summary>
    ''' Applies the All Fields checkbox to the left grid's columns, then rebuilds the Selected list
    ''' for the current type from the tags and rebinds the right grid. Every action that changes the
    ''' tags or the checkbox ends by calling this.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            'Add all fields to the left grid
            If uichkAllFields.Checked Then
                ' The extra descriptors are added once per form; the flag is not cleared when the
                ' box is unchecked, so checking it again only rebuilds the columns.
                If Not HostFramework Is Nothing AndAlso Not _AllFieldsAdded Then
                    Select Case SelectedEntityType
                        Case EntityType.Users

                            For Each _FieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In CType(HostFramework.Contacts, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                                Dim _MutableFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _FieldDescriptor
                                ' FULLNAME and COMPANYNAME are skipped by name, and
                                ' HasFieldDescriptor skips any other descriptor Load already
                                ' added, such as ISUSER or CATEGORY, so none appears twice.
                                If _MutableFieldDescriptor.Name <> "TBL_CONTACT.COMPANYNAME" And _MutableFieldDescriptor.Name <> "TBL_CONTACT.FULLNAME" AndAlso Not frmSelectContacts.HasFieldDescriptor(_Users, _MutableFieldDescriptor.Name) Then
                                    _Users.FieldDescriptors.Add(_MutableFieldDescriptor)
                                End If
                            Next
                        Case EntityType.Groups
                            For Each _fd As Act.Framework.ComponentModel.DBFieldDescriptor In CType(HostFramework.Groups, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                                Dim _DBFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = _fd
                                ' Name and Description are excluded because Load already added
                                ' them; no other duplicate check is made for groups.
                                If _DBFieldDescriptor.Name <> "TBL_GROUP.DESCRIPTION" And _DBFieldDescriptor.Name <> "TBL_GROUP.NAME" Then
                                    _Groups.FieldDescriptors.Add(_DBFieldDescriptor)
                                End If


                            Next
                        Case EntityType.Companies
                            For Each _fd As Act.Framework.ComponentModel.DBFieldDescriptor In CType(HostFramework.Companies, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                                Dim _DBFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = _fd
                                If _DBFieldDescriptor.Name <> "TBL_COMPANY.DESCRIPTION" And _DBFieldDescriptor.Name <> "TBL_COMPANY.NAME" Then
                                    _Companies.FieldDescriptors.Add(_DBFieldDescriptor)
                                End If


                            Next
                    End Select
                    ' Set only after the loop finishes, so an exception part way through leaves it
                    ' False and the next check runs the loop again.
                    _AllFieldsAdded = True

                End If

                ' Columns are cleared and regenerated from the list's descriptors so the newly
                ' added fields appear; auto-resize is turned off so the wide grid scrolls
                ' horizontally, using the scroll bars set in the constructor.
                GridEX_Avaliable.RootTable.Columns.Clear()
                GridEX_Avaliable.RetrieveStructure()
                GridEX_Avaliable.ColumnAutoResize = False
            Else

                'Only Add Name and Description as fields
                Select Case SelectedEntityType

                    ' In compact mode, columns are hidden rather than removed, so descriptors
                    ' added in all-fields mode stay on the list but are not shown.
                    Case EntityType.Users
                        For Each _Column As GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            If _Column.Key = "TBL_CONTACT.FULLNAME" Or _Column.Key = "TBL_CONTACT.COMPANYNAME" Or _Column.Key = "TBL_CONTACT.ISUSER" Then
                                _Column.Visible = True
                                ' The user flag becomes a fixed 20-pixel image column with no
                                ' caption, showing image 0.
                                If _Column.Key = "TBL_CONTACT.ISUSER" Then
                                    _Column.Width = 20
                                    _Column.Caption = ""
                                    _Column.ImageIndex = 0
                                    _Column.ColumnType = ColumnType.Image
                                    _Column.AllowSize = False
                                End If
                            Else
                                _Column.Visible = False
                            End If
                        Next
                    ' Only name and description stay visible for groups; every other column is
                    ' hidden.
                    Case EntityType.Groups
                        For Each _Column As GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            If _Column.Key = "TBL_GROUP.NAME" Or _Column.Key = "TBL_GROUP.DESCRIPTION" Then
                                _Column.Visible = True
                            Else
                                _Column.Visible = False
                            End If
                        Next
                    Case EntityType.Companies
                        For Each _Column As GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            If _Column.Key = "TBL_COMPANY.NAME" Or _Column.Key = "TBL_COMPANY.DESCRIPTION" Then
                                _Column.Visible = True
                            Else
                                _Column.Visible = False
                            End If
                        Next
                End Select
                ' Auto-resize fits the few visible columns to the grid width.
                GridEX_Avaliable.ColumnAutoResize = True
            End If


            ' The Selected list is replaced on every refresh with a new list of the tagged items,
            ' sorted by name ascending. The name descriptor is added so the right grid has a field
            ' to display.
            Select Case SelectedEntityType
                Case EntityType.Users
                    ' For users the right grid's columns are regenerated from this list, so it
                    ' shows the full-name field added on the next line.
                    SelectedUsers = HostFramework.Contacts.GetTaggedContacts(New SortCriteria() {New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Users)
                    SelectedUsers.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    GridEX_Selected.DataSource = SelectedUsers
                    GridEX_Selected.RetrieveStructure()
                    GridEX_Selected.Refetch()
                Case EntityType.Groups
                    SelectedGroups = HostFramework.Groups.GetTaggedGroups(New SortCriteria() {New SortCriteria(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Groups)
                    SelectedGroups.FieldDescriptors.Add(HostFramework.Groups.GetMutableEntityFieldDescriptor("TBL_GROUP.NAME", True))
                    ' Groups and companies are only rebound; the name column built by the
                    ' SelectedEntityType setter supplies the display.
                    GridEX_Selected.DataSource = SelectedGroups
                Case EntityType.Companies
                    SelectedCompanies = HostFramework.Companies.GetTaggedCompanies(New SortCriteria() {New SortCriteria(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)}, _Companies)
                    SelectedCompanies.FieldDescriptors.Add(HostFramework.Companies.GetMutableEntityFieldDescriptor("TBL_COMPANY.NAME", True))
                    GridEX_Selected.DataSource = SelectedCompanies

            End Select


        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' The handler names mention groups, but the handlers serve every entity type: double-clicking
    ''' the left grid adds its selected rows, and double-clicking the right grid removes them.
    ''' </summary>
    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        Me.AddGroup()
    End Sub

    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        Me.RemoveGroup()
    End Sub

    ''' <summary>
    ''' Tags every row selected in the left grid on the current type's full list, using each row's
    ''' underlying data item, then refreshes.
    ''' </summary>
    Private Sub AddGroup()
        Try

            Select Case SelectedEntityType
                Case EntityType.Users
                    For Each _GridEXSelectedItem As GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Users.TaggedItems.Add(_GridEXSelectedItem.GetRow.DataRow)
                    Next

                Case EntityType.Groups
                    For Each _GridEXSelectedItem As GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Groups.TaggedItems.Add(_GridEXSelectedItem.GetRow.DataRow)
                    Next

                Case EntityType.Companies
                    For Each _GridEXSelectedItem As GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Companies.TaggedItems.Add(_GridEXSelectedItem.GetRow.DataRow)
                    Next
            End Select

            ' Inside the Try, so if tagging throws the exception text is shown and no refresh
            ' happens.
            RefreshUI()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The rows come from the list bound to GridEX_Selected, which RefreshUI built from the tags;
    ''' their data items are handed to the full list's TaggedItems to untag them.
    ''' </summary>
    Private Sub RemoveGroup()
        Try
            Select Case SelectedEntityType
                Case EntityType.Users
                    For Each _GridEXSelectedItem As GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Users.TaggedItems.Remove(_GridEXSelectedItem.GetRow.DataRow)
                    Next
                Case EntityType.Groups

                    For Each _GridEXSelectedItem As GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Groups.TaggedItems.Remove(_GridEXSelectedItem.GetRow.DataRow)
                    Next
                Case EntityType.Companies

                    For Each _GridEXSelectedItem As GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Companies.TaggedItems.Remove(_GridEXSelectedItem.GetRow.DataRow)
                    Next
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' Outside the Try, so the right grid is rebuilt even if removing an item threw.
        RefreshUI()

    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        AddGroup()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        RemoveGroup()
    End Sub

    ''' <summary>
    ''' Walks every row index the left grid reports, tagging each row's data item; with RowCount 3
    ''' it visits indexes 0, 1 and 2, and with RowCount 0 it tags nothing.
    ''' </summary>
    Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
        Try
            For index As Integer = 0 To GridEX_Avaliable.RowCount - 1
                Dim _Row As GridEXRow
                _Row = GridEX_Avaliable.GetRow(index)


                Select Case SelectedEntityType
                    Case EntityType.Users

                        _Users.TaggedItems.Add(_Row.DataRow)
                    Case EntityType.Groups
                        _Groups.TaggedItems.Add(_Row.DataRow)

                    Case EntityType.Companies
                        _Companies.TaggedItems.Add(_Row.DataRow)

                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' Runs after the loop even if it stopped on an exception, so items tagged before the
        ' failure still show in the right grid.
        RefreshUI()


    End Sub

    ''' <summary>
    ''' Clears every tag on the current type's full list, then refreshes, so the Selected list is
    ''' rebuilt from an empty tag set.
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
