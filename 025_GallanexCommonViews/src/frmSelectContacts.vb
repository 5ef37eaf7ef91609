' Lets the user build a list of contacts or users by moving rows between an available grid and a
' selected grid. The full list is loaded once at form load into _Contacts or _Users, and the
' choice lives in that list's TaggedItems. Add, remove, add-all and remove-all only change those
' tags and then call RefreshUI. RefreshUI rebuilds the selected list from the tags, sorted by full
' name, binds it to the selected grid and stores it in SelectedContacts or SelectedUsers for the
' caller to read. SelectedEntityType must be set before the form loads, because the load and every
' handler branch on it.
Imports System.Collections.Generic
Imports Act.Framework.ActConfig
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Shared
Imports ACT.UI
Imports Act.UI.Generic
Imports Act.UI.Core
Imports Act.UI.Core.Generic
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Toolkit
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel

Public Class frmSelectContacts : Inherits FormGallanex
    ''' <summary>
    ''' Backing field of SelectedContacts; a caller may set it before showing the form to pre-tag
    ''' rows, and RefreshUI replaces it with a fresh tagged list on each refresh.
    ''' </summary>
    Private _ContactList As ContactList
    ''' <summary>
    ''' Backing field of SelectedUsers, with the same seeding and replacement rules as _ContactList.
    ''' </summary>
    Private _UserList As ContactList
    ''' <summary>
    ''' Full contact list shown in the available grid; its TaggedItems are the current selection
    ''' while the entity type is Contacts.
    ''' </summary>
    Private _Contacts As ContactList
    ''' <summary>
    ''' Full user list shown in the available grid; its TaggedItems are the current selection while
    ''' the entity type is Users.
    ''' </summary>
    Private _Users As ContactList
    ''' <summary>
    ''' Defaults to Contacts, so a form whose type is never set loads contacts.
    ''' </summary>
    Private _SelectedEntityType As EntityType = EntityType.Contacts
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' Handed on to usrViewGeneric, together with the host application and application type.
    ''' </summary>
    Private Preferences As Preferences_Impact = Nothing
    Private HostFramework As ActFramework
    Private HostApplication As Object
    Private HostApplicationType As GallanexEnumorators.HostApplicationType

    Public Enum EntityType
        Contacts
        Users
    End Enum

    ''' <summary>
    ''' Stores the host objects that the load and refresh code query later. Call InitializeComponent
    ''' first, because the grids and controls must exist before any property setter touches them.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal sEntityName As String, ByVal PreferencesDIT As Preferences_Impact, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType)
        InitializeComponent()
        _EntityName = sEntityName
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.HostApplicationType = HostApplicationType

        ' When no preferences object is passed in, one is built from a folder under the user's
        ' Personal directory, the workgroup path of the supplemental file manager and the current
        ' database.
        If PreferencesDIT Is Nothing Then
            Preferences = New Gallanex.Common.Classes.Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), HostFramework.CurrentDatabase)
        Else
            Preferences = PreferencesDIT
        End If
    End Sub

    Public Property SelectedUsers() As ContactList
        Get
            Return _UserList
        End Get
        Set(ByVal value As ContactList)
            _UserList = value
        End Set
    End Property

    Public Property SelectedContacts() As ContactList
        Get
            Return _ContactList
        End Get
        Set(ByVal value As ContactList)
            _ContactList = value
        End Set
    End Property

    ''' <summary>
    ''' The setter rebuilds the column layout of both grids, so assigning it after the form has
    ''' loaded resets the columns but does not reload the data.
    ''' </summary>
    Public Property SelectedEntityType() As EntityType
        Get

            Return _SelectedEntityType
        End Get
        Set(ByVal value As EntityType)
            _SelectedEntityType = value

            ' Columns are cleared first so that setting the property more than once does not stack
            ' duplicate Name columns.
            Me.GridEX_Avaliable.RootTable.Columns.Clear()
            Me.GridEX_Selected.RootTable.Columns.Clear()
            Select Case value
                ' Both entity types get the same single Name column, 175 pixels wide, in each
                ' grid; RefreshUI later reshapes the available grid.
                Case EntityType.Users

                    Dim GridEX_Selected_Column_0 As Janus.Windows.GridEX.GridEXColumn
                    GridEX_Selected_Column_0 = New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    GridEX_Selected_Column_0.Caption = "Name"
                    GridEX_Selected_Column_0.DataMember = "TBL_CONTACTS.FULLNAME"
                    GridEX_Selected_Column_0.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(GridEX_Selected_Column_0)

                    Dim GridEX_Avaliable_Column_0 As Janus.Windows.GridEX.GridEXColumn
                    GridEX_Avaliable_Column_0 = New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    GridEX_Avaliable_Column_0.Caption = "Name"
                    GridEX_Avaliable_Column_0.DataMember = "TBL_CONTACTS.FULLNAME"
                    GridEX_Avaliable_Column_0.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(GridEX_Avaliable_Column_0)
                Case EntityType.Contacts

                    Dim GridEX_Selected_Column_0 As Janus.Windows.GridEX.GridEXColumn
                    GridEX_Selected_Column_0 = New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    GridEX_Selected_Column_0.Caption = "Name"
                    GridEX_Selected_Column_0.DataMember = "TBL_CONTACTS.FULLNAME"
                    GridEX_Selected_Column_0.Width = 175
                    GridEX_Selected.RootTable.Columns.Add(GridEX_Selected_Column_0)

                    Dim GridEX_Avaliable_Column_0 As Janus.Windows.GridEX.GridEXColumn
                    GridEX_Avaliable_Column_0 = New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    GridEX_Avaliable_Column_0.Caption = "Name"
                    GridEX_Avaliable_Column_0.DataMember = "TBL_CONTACTS.FULLNAME"
                    GridEX_Avaliable_Column_0.Width = 175
                    GridEX_Avaliable.RootTable.Columns.Add(GridEX_Avaliable_Column_0)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Loads the full list for the chosen entity type, binds it to the available grid, applies any
    ''' preselection as tags, and then calls RefreshUI to shape the columns and fill the selected
    ''' grid. Any failure is logged and the form stays open.
    ''' </summary>
    Private Sub frmSelectContacts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The title is built from the entity name, so "Contacts" gives "Select Contacts".
            Me.Text = "Select " + _EntityName
            Select Case SelectedEntityType
                Case EntityType.Users
                    ' The users are fetched as a ContactList, so the same contact field
                    ' descriptors, tagging and GetTaggedContacts calls work for both entity types.
                    _Users = Gallanex.Common.Classes.Users.GetUsersAsContactList(HostFramework)
                    ' Descriptors are added one at a time inside a single Try; if one lookup
                    ' throws, the ones after it are skipped, and loading carries on with the
                    ' columns already added.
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
                    Catch ex As System.Exception

                    End Try

                    GridEX_Avaliable.DataSource = _Users
                    ' A SelectedUsers list assigned before Show is added to the tags, so the
                    ' previous choice shows in the selected grid once RefreshUI runs.
                    If Not SelectedUsers Is Nothing Then _Users.TaggedItems.Add(SelectedUsers)
                    ' RetrieveStructure builds the grid's columns from the field descriptors just
                    ' added, replacing the Name column that the SelectedEntityType setter created.
                    GridEX_Avaliable.RetrieveStructure()
                    GridEX_Avaliable.Refetch()
                Case EntityType.Contacts
                    ' The contacts are loaded into the available grid, which the add and remove
                    ' buttons read; the usrViewGeneric in Panel1 is not used.
                    If 1 = 0 Then
                        Dim UI As New usrViewGeneric(HostApplication, HostFramework, Nothing, GallanexEnumorators.EntityViewMode.View, GallanexEnumorators.EntityTabMode.Minimal, -1, ACTTableName.None, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType)
                        Panel1.Controls.Add(UI)
                    Else
                        ' Passing Nothing fetches the contacts with no sort criteria.
                        _Contacts = HostFramework.Contacts.GetContacts(Nothing)
                        Try
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.ISUSER", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.COMPANYNAME", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.CATEGORY", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True))
                            _Contacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True))
                        Catch ex As System.Exception

                        End Try

                        GridEX_Avaliable.DataSource = _Contacts
                        ' Seeds the tags from a SelectedContacts list set before the form is
                        ' shown, in the same way as the users branch.
                        If Not SelectedContacts Is Nothing Then _Contacts.TaggedItems.Add(SelectedContacts)
                        GridEX_Avaliable.RetrieveStructure()
                    End If
            End Select
            RefreshUI()
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectContactsLoad")
        End Try
    End Sub


    ''' <summary>
    ''' Toggling the check box re-runs RefreshUI, which switches between the all-fields layout and
    ''' the compact layout.
    ''' </summary>
    Private Sub uichkAllFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uichkAllFields.CheckedChanged
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Reshapes the available grid, either showing every contact field or only name, company and
    ''' the user flag. It then rebuilds the selected list from the current tags. Every add and
    ''' remove path ends here, so this is where the selection properties get their values.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            If uichkAllFields.Checked Then
                'Show All fields
                If Not HostFramework Is Nothing Then
                    Select Case SelectedEntityType
                        Case EntityType.Users
                            For Each fieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                                If fieldDescriptor.Name <> "TBL_CONTACT.COMPANYNAME" And fieldDescriptor.Name <> "TBL_CONTACT.FULLNAME" Then
                                    If Not HasFieldDescriptor(_Users, fieldDescriptor.Name) Then
                                        _Users.FieldDescriptors.Add(fieldDescriptor)
                                    End If
                                End If
                            Next
                        Case EntityType.Contacts
                            For Each fieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                                If fieldDescriptor.Name <> "TBL_CONTACT.COMPANYNAME" And fieldDescriptor.Name <> "TBL_CONTACT.FULLNAME" Then
                                    If Not HasFieldDescriptor(_Contacts, fieldDescriptor.Name) Then
                                        _Contacts.FieldDescriptors.Add(fieldDescriptor)
                                    End If
                                End If
                            Next
                    End Select
                End If
                ' Columns are cleared and rebuilt so the grid picks up the newly added
                ' descriptors; auto-resize is turned off so the wide set of columns can scroll
                ' instead of being squeezed.
                Me.GridEX_Avaliable.RootTable.Columns.Clear()
                GridEX_Avaliable.RetrieveStructure()
                GridEX_Avaliable.ColumnAutoResize = False

            Else
                'Set only (CompanyName,FullName,IsUser)
                Select Case SelectedEntityType
                    Case EntityType.Contacts
                        For Each column As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            If column.Key = "TBL_CONTACT.FULLNAME" Or column.Key = "TBL_CONTACT.COMPANYNAME" Or column.Key = "TBL_CONTACT.ISUSER" Then
                                column.Visible = True
                                ' The user flag becomes a narrow 20-pixel image column with no
                                ' caption, using image 0, and it cannot be resized.
                                If column.Key = "TBL_CONTACT.ISUSER" Then
                                    column.Width = 20
                                    column.Caption = ""
                                    column.ImageIndex = 0
                                    column.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                    column.AllowSize = False
                                End If

                            Else
                                column.Visible = False
                            End If
                        Next
                    Case EntityType.Users
                        For Each column As Janus.Windows.GridEX.GridEXColumn In GridEX_Avaliable.RootTable.Columns
                            If column.Key = "TBL_CONTACT.FULLNAME" Or column.Key = "TBL_CONTACT.COMPANYNAME" Or column.Key = "TBL_CONTACT.ISUSER" Then
                                column.Visible = True
                                If column.Key = "TBL_CONTACT.ISUSER" Then
                                    column.Width = 20
                                    column.Caption = ""
                                    column.ImageIndex = 0
                                    column.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                    column.AllowSize = False
                                End If

                            Else
                                column.Visible = False
                            End If
                        Next
                End Select

                ' With only a few visible columns, auto-resize stretches them to fill the grid
                ' width.
                GridEX_Avaliable.ColumnAutoResize = True
            End If


            Select Case SelectedEntityType
                Case EntityType.Contacts
                    ' Builds a new list holding only the tagged contacts, sorted A to Z by full
                    ' name, and stores it in SelectedContacts; the full name descriptor is added
                    ' so the selected grid has a column to show.
                    SelectedContacts = HostFramework.Contacts.GetTaggedContacts(New SortCriteria() {New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), ListSortDirection.Ascending)}, _Contacts)
                    SelectedContacts.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    GridEX_Selected.DataSource = SelectedContacts
                    GridEX_Selected.RetrieveStructure()
                    GridEX_Selected.Refetch()
                Case EntityType.Users
                    ' Same rebuild for users: tagged entries of _Users, sorted ascending by full
                    ' name, stored in SelectedUsers.
                    SelectedUsers = HostFramework.Contacts.GetTaggedContacts(New SortCriteria() {New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), ListSortDirection.Ascending)}, _Users)
                    SelectedUsers.FieldDescriptors.Add(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    GridEX_Selected.DataSource = SelectedUsers
                    GridEX_Selected.RetrieveStructure()
                    GridEX_Selected.Refetch()
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Scans the list's descriptors in order and returns True on the first name match; an empty
    ''' descriptor list gives False.
    ''' </summary>
    Friend Shared Function HasFieldDescriptor(ByVal List As ContactList, ByVal Name As String) As Boolean
        For Each D As Act.Framework.ComponentModel.DBFieldDescriptor In List.FieldDescriptors
            If D.Name = Name Then Return True
        Next
        Return False
    End Function


    ''' <summary>
    ''' Double-clicking the available grid adds its selected rows, the same as the Add button.
    ''' </summary>
    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        AddGroup()
    End Sub

    ''' <summary>
    ''' Double-clicking the selected grid removes its selected rows, the same as the Remove button.
    ''' </summary>
    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        RemoveGroup()
    End Sub

    ''' <summary>
    ''' Tags the data row behind each row selected in the available grid, then refreshes. RefreshUI
    ''' sits inside the Try, so an error shows a message box and skips the refresh.
    ''' </summary>
    Private Sub AddGroup()
        Try
            Select Case SelectedEntityType
                Case EntityType.Contacts
                    For Each o As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Contacts.TaggedItems.Add(o.GetRow.DataRow)
                    Next
                Case EntityType.Users
                    For Each o As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Avaliable.SelectedItems
                        _Users.TaggedItems.Add(o.GetRow.DataRow)
                    Next
            End Select
            RefreshUI()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Untags the data row behind each row selected in the selected grid. RefreshUI runs after the
    ''' Try, so the grid is rebuilt even when a removal throws partway.
    ''' </summary>
    Private Sub RemoveGroup()
        Try
            Select Case SelectedEntityType
                Case EntityType.Contacts
                    For Each o As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Contacts.TaggedItems.Remove(o.GetRow.DataRow)
                    Next
                Case EntityType.Users
                    For Each o As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Selected.SelectedItems
                        _Users.TaggedItems.Remove(o.GetRow.DataRow)
                    Next
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        RefreshUI()

    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        AddGroup()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        RemoveGroup()
    End Sub
    ''' <summary>
    ''' Tags every row in the available grid by index. With 3 rows the loop visits indices 0, 1 and
    ''' 2; with 0 rows it does nothing and only the refresh runs.
    ''' </summary>
    Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
        Try
            Dim iRows As Integer = 0
            For iRows = 0 To GridEX_Avaliable.RowCount - 1
                Dim gxRow As Janus.Windows.GridEX.GridEXRow

                ' GetRow works by grid position, so the rows tagged are the ones the available
                ' grid currently holds.
                gxRow = GridEX_Avaliable.GetRow(iRows)
                Select Case SelectedEntityType
                    Case EntityType.Contacts
                        _Contacts.TaggedItems.Add(gxRow.DataRow)
                    Case EntityType.Users
                        _Users.TaggedItems.Add(gxRow.DataRow)
                End Select

            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        'Don't need seperate query for Add all ,we can russ Query with user interaction
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Clearing the tags of the full list empties the selection; RefreshUI then binds an empty
    ''' tagged list to the selected grid. No Try is used here.
    ''' </summary>
    Private Sub uiBtnremoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnremoveAll.Click
        Select Case SelectedEntityType
            Case EntityType.Contacts
                _Contacts.TaggedItems.Clear()
            Case EntityType.Users
                _Users.TaggedItems.Clear()
        End Select
        RefreshUI()
    End Sub


End Class
