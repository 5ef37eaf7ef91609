' Runs a dialog for picking contacts or users from the Act framework, showing every candidate in
' GridEX_Avaliable and the current picks in GridEX_Selected. The picks are never held in the grids
' themselves: they live as tagged items on the working list (_Contacts or _Users), and every add
' or remove changes those tags and then calls RefreshUI. RefreshUI rebuilds the picked list from
' the tags, sorted by full name, and publishes it through SelectedContacts or SelectedUsers, where
' the caller reads it. SelectedEntityType must be set before the form loads, because Load chooses
' its data source from it and the setter rebuilds the grid columns.
Imports Act.Framework.Entities
Imports Act.Shared.Collections

Imports Act.Framework.ComponentModel

Imports Act.Framework.Contacts
Imports Act.Framework
Imports Act.Framework.Entities.Extensions
Imports Act.Framework.Database.Extensions
Imports Act.Shared.Enumerations
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Act.Shared.GenericParam
Imports Act.Framework.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Security

Public Class frmSelectContacts

#Region "Dec"
    Public Enum EntityType
        Contacts
        Users
    End Enum
    ''' <summary>
    ''' Output lists published by the properties; RefreshUI replaces them with a freshly built list
    ''' on every refresh.
    ''' </summary>
    Dim _ContactList As ContactList
    Dim _UserList As ContactList

    ''' <summary>
    ''' Working lists bound to the available grid; their TaggedItems collections are the real
    ''' selection state that every add and remove handler edits.
    ''' </summary>
    Dim _Contacts As ContactList
    Dim _Users As ContactList


    Dim _SelectedEntityType As EntityType = EntityType.Contacts 'Saves State between User Selections

    Private _EntityName As String = String.Empty 'Contact or Lead
    ''' <summary>
    ''' Taken from the constructor, or built there from a default path when none is passed.
    ''' </summary>
    Dim Preferences As Preferences_Impact = Nothing
    Private HostFramework As ActFramework
    Private HostApplication As ActApplication
#End Region

#Region "Properties"
    ''' <summary>
    ''' A caller may set this before showing the form so Load tags those users in advance; after any
    ''' refresh it holds a new sorted list of the tagged users.
    ''' </summary>
    Public Property SelectedUsers() As ContactList
        Get
            Return Me._UserList
        End Get
        Set(ByVal value As ContactList)
            Me._UserList = value
        End Set
    End Property

    ''' <summary>
    ''' Same contract as SelectedUsers, but for contacts: preset to pretag, read after the dialog
    ''' closes, since each refresh reassigns it.
    ''' </summary>
    Public Property SelectedContacts() As ContactList
        Get
            Return Me._ContactList
        End Get
        Set(ByVal value As ContactList)
            Me._ContactList = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this clears both grids' columns and gives each grid one 175-wide name column; the
    ''' Users and Contacts branches build identical columns. It reads the grids, so it only works
    ''' after the constructor has run.
    ''' </summary>
    Public Property SelectedEntityType() As EntityType
        Get
            Return Me._SelectedEntityType
        End Get
        Set(ByVal value As EntityType)
            Me._SelectedEntityType = value
            Me.GridEX_Avaliable.RootTable.Columns.Clear()
            Me.GridEX_Selected.RootTable.Columns.Clear()

            Select Case value
                Case EntityType.Users
                    'Simple User case
                    Dim col As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    col.Caption = "Name"
                    col.DataMember = "TBL_CONTACTS.FULLNAME"
                    col.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(col)

                    Dim col1 As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    col1.Caption = "Name"
                    col1.DataMember = "TBL_CONTACTS.FULLNAME"
                    col1.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(col1)

                Case EntityType.Contacts
                    Dim col As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    col.Caption = "Name"
                    col.DataMember = "TBL_CONTACTS.FULLNAME"
                    col.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(col)

                    Dim col1 As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    col1.Caption = "Name"
                    col1.DataMember = "TBL_CONTACTS.FULLNAME"
                    col1.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(col1)
            End Select
        End Set
    End Property
#End Region

#Region "New"
    ''' <summary>Constructor for Passing values and Host detials</summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal sEntityName As String, ByVal PreferencesDIT As Preferences_Impact)
        ' Runs first so the grids and other controls exist before any property that touches them
        ' is set.
        Me.InitializeComponent()

        ' Setup
        Me._EntityName = sEntityName
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' With no preferences supplied, a path under My Documents and the workgroup path are used
        ' instead, which needs HostFramework to be non-null at this point.
        If PreferencesDIT Is Nothing Then
            Me.Preferences = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\" & "Gallanex.UI.Toolkit" & "\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

        Else
            Me.Preferences = PreferencesDIT
        End If


    End Sub
#End Region

#Region "Load and Refresh "
    ''' <summary>
    ''' Fills the available grid from the list chosen by SelectedEntityType, tags any preset
    ''' selection, then calls RefreshUI to apply column visibility and fill the selected grid. Any
    ''' exception is only logged, so the form still opens, possibly with empty grids.
    ''' </summary>
    Private Sub frmSelectContacts_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try


            Me.Text = "Select " & Me._EntityName

            Select Case SelectedEntityType
                Case EntityType.Users

                    ' Each descriptor add sits in one Try with an empty Catch, so the first
                    ' failing add silently skips the rest while loading carries on.
                    Me._Users = Gallanex.Common.Classes.Users.GetUsersAsContactList(HostFramework)
                    Try
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.ISUSER", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.COMPANYNAME", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.CATEGORY", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True))
                        Me._Users.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True))
                    Catch ex As Exception

                    End Try

                    ' The list is bound before the preset users are tagged, and RetrieveStructure
                    ' then builds the grid columns from the descriptors just added.
                    Me.GridEX_Avaliable.DataSource = Me._Users
                    If Not Me.SelectedUsers Is Nothing Then
                        Me._Users.TaggedItems.Add(Me.SelectedUsers)
                    End If
                    Me.GridEX_Avaliable.RetrieveStructure()
                    Me.GridEX_Avaliable.Refetch()


                Case EntityType.Contacts
                    ' Fixed at False, so the generic view branch below never runs and contacts
                    ' always go through the grid path.
                    Dim DisplayGridList = False
                    If DisplayGridList Then
                        Dim usrView As New usrViewGeneric(Me.HostApplication, Me.HostFramework, EntityViewMode.Select, EntityTabMode.None, HostApplicationType.ACT, ACTData.ACTTableName.TBL_CONTACT, "Contact", Me.Preferences, True, String.Empty, String.Empty, String.Empty)
                        Me.Panel1.Controls.Add(usrView)

                    Else
                        Me._Contacts = Me.HostFramework.Contacts.GetContacts(Nothing)        'Get all contacts
                        Try
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.ISUSER", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.COMPANYNAME", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.CATEGORY", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True))
                            Me._Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True))
                        Catch ex As Exception

                        End Try

                        ' Unlike the Users branch, this one does not call Refetch after
                        ' RetrieveStructure.
                        Me.GridEX_Avaliable.DataSource = Me._Contacts
                        If Not Me.SelectedContacts Is Nothing Then
                            Me._Contacts.TaggedItems.Add(Me.SelectedContacts)      'Add the selected contacts to the group
                        End If
                        Me.GridEX_Avaliable.RetrieveStructure()
                    End If
            End Select
            ' Applies the visible-column layout and builds the selected list from whatever was
            ' tagged above.
            Me.RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectContactsLoad")
        End Try
    End Sub
    ''' <summary>
    ''' Toggling the checkbox switches between the full field set and the three-column layout.
    ''' </summary>
    Private Sub uichkAllFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uichkAllFields.CheckedChanged
        Me.RefreshUI()
    End Sub
    ''' <summary>Refresh the UI with the most up to date fields etc</summary>
    Private Sub RefreshUI()
        Try
            ' When checked, every contact field is added except name and company, which Load
            ' already added. A field the list already holds is not added again.
            If Me.uichkAllFields.Checked Then
                If Not Me.HostFramework Is Nothing Then
                    Select Case SelectedEntityType
                        Case EntityType.Users
                            ' Descriptors are added once and never removed, so after the box has
                            ' been checked, unchecking it only hides those columns and the list
                            ' keeps carrying them.
                            Dim _FieldDescriptors() As DBFieldDescriptor = Me.HostFramework.Contacts.GetFieldDescriptors
                            For i As Integer = 0 To _FieldDescriptors.Length - 1
                                Dim _fieldDescriptor As ContactFieldDescriptor = _FieldDescriptors(i)
                                If _fieldDescriptor.Name <> "TBL_CONTACT.COMPANYNAME" And _fieldDescriptor.Name <> "TBL_CONTACT.FULLNAME" Then
                                    ' Prevents duplicate descriptors when the box is checked,
                                    ' unchecked and checked again.
                                    If Not HasFieldDescriptor(Me._Users, _fieldDescriptor.Name) Then
                                        Me._Users.FieldDescriptors.Add(_fieldDescriptor)
                                    End If
                                End If
                            Next
                        Case EntityType.Contacts
                            Dim _FieldDescriptors() As DBFieldDescriptor = Me.HostFramework.Contacts.GetFieldDescriptors
                            For i As Integer = 0 To _FieldDescriptors.Length - 1
                                Dim _fieldDescriptor As ContactFieldDescriptor = _FieldDescriptors(i)
                                If _fieldDescriptor.Name <> "TBL_CONTACT.COMPANYNAME" And _fieldDescriptor.Name <> "TBL_CONTACT.FULLNAME" Then
                                    If Not HasFieldDescriptor(Me._Contacts, _fieldDescriptor.Name) Then
                                        Me._Contacts.FieldDescriptors.Add(_fieldDescriptor)
                                    End If
                                End If
                            Next
                    End Select
                End If

                ' Columns are cleared and rebuilt so the newly added descriptors appear, and
                ' auto-resize is turned off so each column keeps its own width instead of all
                ' being squeezed into the grid's width.
                Me.GridEX_Avaliable.RootTable.Columns.Clear()
                Me.GridEX_Avaliable.RetrieveStructure()
                Me.GridEX_Avaliable.ColumnAutoResize = False


            Else
                'Only show the necessary fields
                Select Case SelectedEntityType
                    ' Every column except full name, company name and the user flag is hidden. The
                    ' flag becomes a fixed 20-wide image column with no caption that shows image
                    ' index 0.
                    Case EntityType.Contacts
                        For Each colgrid As Janus.Windows.GridEX.GridEXColumn In Me.GridEX_Avaliable.RootTable.Columns
                            If colgrid.Key = "TBL_CONTACT.FULLNAME" Or colgrid.Key = "TBL_CONTACT.COMPANYNAME" Or colgrid.Key = "TBL_CONTACT.ISUSER" Then
                                colgrid.Visible = True
                                If colgrid.Key = "TBL_CONTACT.ISUSER" Then
                                    colgrid.Width = 20
                                    colgrid.Caption = ""
                                    colgrid.ImageIndex = 0
                                    colgrid.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                    colgrid.AllowSize = False
                                End If
                            Else
                                colgrid.Visible = False
                            End If
                        Next

                    Case EntityType.Users
                        For Each colgrid As Janus.Windows.GridEX.GridEXColumn In Me.GridEX_Avaliable.RootTable.Columns
                            If colgrid.Key = "TBL_CONTACT.FULLNAME" Or colgrid.Key = "TBL_CONTACT.COMPANYNAME" Or colgrid.Key = "TBL_CONTACT.ISUSER" Then
                                colgrid.Visible = True
                                If colgrid.Key = "TBL_CONTACT.ISUSER" Then
                                    colgrid.Width = 20
                                    colgrid.Caption = ""
                                    colgrid.ImageIndex = 0
                                    colgrid.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                    colgrid.AllowSize = False
                                End If
                            Else
                                colgrid.Visible = False
                            End If
                        Next

                End Select

                ' With only a few columns visible, auto-resize lets them fill the grid width.
                Me.GridEX_Avaliable.ColumnAutoResize = True
            End If

            ' The selection is rebuilt on every refresh: GetTaggedContacts returns the tagged
            ' entries of the working list, sorted ascending by full name. For example, tagging two
            ' contacts makes this a two-row list that replaces the property's previous value.
            Select Case SelectedEntityType

                Case EntityType.Contacts
                    Me.SelectedContacts = HostFramework.Contacts.GetTaggedContacts(New SortCriteria() {New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)}, Me._Contacts)
                    ' Adds the full name descriptor so that RetrieveStructure on the selected grid
                    ' has a name column to build.
                    Me.SelectedContacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    Me.GridEX_Selected.DataSource = Me.SelectedContacts
                    Me.GridEX_Selected.RetrieveStructure()
                    Me.GridEX_Selected.Refetch()

                Case EntityType.Users
                    Me.SelectedUsers = HostFramework.Contacts.GetTaggedContacts(New SortCriteria() {New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)}, Me._Users)
                    Me.SelectedUsers.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    Me.GridEX_Selected.DataSource = Me.SelectedUsers
                    Me.GridEX_Selected.RetrieveStructure()
                    Me.GridEX_Selected.Refetch()

            End Select

        Catch ex As Exception
            LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Linear scan by descriptor name: it returns True on the first match and False for a list with
    ''' no descriptors. RefreshUI uses it to avoid adding a field twice.
    ''' </summary>
    Friend Shared Function HasFieldDescriptor(ByVal List As ContactList, ByVal Name As String) As Boolean
        For Each D As DBFieldDescriptor In List.FieldDescriptors
            If D.Name = Name Then Return True
        Next
        Return False
    End Function
#End Region

#Region "Grid Events"
    'IF Grid Is double clicked
    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        ' Double-clicking a row in either grid does the same as the Add or Remove button.
        Me.AddGroup()
    End Sub
    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        Me.RemoveGroup()
    End Sub
#End Region

#Region "Add/Remove"
    'Process Of adding a listing to smart client
    Private Sub AddGroup()
        ' Tags the data row behind each highlighted row of the available grid. An error is shown
        ' in a message box and skips RefreshUI, because the refresh is inside the Try.
        Try
            Select Case SelectedEntityType
                Case EntityType.Contacts

                    For Each _item As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Avaliable.SelectedItems
                        ' DataRow is the list entry behind the grid row, so tagging it marks that
                        ' contact in the working list.
                        Me._Contacts.TaggedItems.Add(_item.GetRow.DataRow)
                    Next
                Case EntityType.Users
                    For Each _item As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Avaliable.SelectedItems
                        Me._Users.TaggedItems.Add(_item.GetRow.DataRow)
                    Next

            End Select
            RefreshUI()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Untags the rows highlighted in the selected grid. Those rows come from the list built by
    ''' GetTaggedContacts, and their DataRow objects are removed from the working list's tagged
    ''' items.
    ''' </summary>
    Private Sub RemoveGroup()
        Try

            Select Case SelectedEntityType
                Case EntityType.Contacts


                    For Each _item As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Selected.SelectedItems
                        Me._Contacts.TaggedItems.Remove(_item.GetRow.DataRow)
                    Next


                Case EntityType.Users

                    For Each _item As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Selected.SelectedItems
                        Me._Users.TaggedItems.Remove(_item.GetRow.DataRow)
                    Next

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' Placed after the Try block, so the grid refreshes even when a removal fails, which
        ' differs from AddGroup.
        Me.RefreshUI()
    End Sub


    ''' <summary>
    ''' The buttons share the same add and remove path as the double-clicks.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        Me.AddGroup()
    End Sub
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Me.RemoveGroup()

    End Sub
    ''' <summary>
    ''' Tags every row in the available grid by index, 0 through RowCount minus 1; with 40 rows that
    ''' means indices 0 to 39. The entity type is checked on each pass.
    ''' </summary>
    Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
        Dim _row As Janus.Windows.GridEX.GridEXRow
        Try
            For i As Integer = 0 To Me.GridEX_Avaliable.RowCount - 1
                _row = Me.GridEX_Avaliable.GetRow(i)
                Select Case SelectedEntityType
                    Case EntityType.Contacts

                        Me._Contacts.TaggedItems.Add(_row.DataRow)

                    Case EntityType.Users
                        Me._Users.TaggedItems.Add(_row.DataRow)
                End Select

            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Me.RefreshUI()
    End Sub
    ''' <summary>
    ''' Clearing TaggedItems empties the selection in one step, and RefreshUI then rebuilds an empty
    ''' selected list. This handler has no Try block around its work.
    ''' </summary>
    Private Sub uiBtnremoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnremoveAll.Click
        Select Case SelectedEntityType

            Case EntityType.Contacts
                Me._Contacts.TaggedItems.Clear()


            Case EntityType.Users
                Me._Users.TaggedItems.Clear()

        End Select

        RefreshUI()
    End Sub
#End Region


End Class
