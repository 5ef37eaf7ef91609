' Runs a two-grid picker that lets the user choose contacts or users from the host framework. The
' form loads the available entities into one ContactList, and the choice is held as that list's
' tags, seeded at load from SelectedContacts or SelectedUsers. The add, remove, add-all and
' remove-all actions only change those tags. RefreshUI then rebuilds the selected grid from the
' tagged rows and writes them back into SelectedContacts or SelectedUsers, where the caller reads
' the result. SelectedEntityType must be set before the form loads, because Load and every later
' step branch on it.
Imports Janus.Windows.GridEX
Imports Act.Framework.ComponentModel
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Public Class frmSelectContacts

#Region " Code For Supplied by consumer "

    ''' <summary>
    ''' Taken from the constructor or built there, and passed on to the search view hosted for the
    ''' Contacts case.
    ''' </summary>
    Private Preferences As Preferences_Impact = Nothing

#End Region

#Region "Code supplied by DCOM"

    ''' <summary>
    ''' Also used by RefreshUI to fetch field descriptors and tagged lists, so it must be non-null
    ''' for the selected grid to fill.
    ''' </summary>
    Private HostFramework As ActFramework
    Private HostApplication As Object
    Private HostApplicationType As GallanexEnumorators.HostApplicationType
    Private ApplicationMode As GallanexEnumorators.ApplicationMode

#End Region

#Region " Custom Code "


#Region "Enumerators"
    ''' <summary>
    ''' Chooses which list the form loads, tags and shows; every handler branches on it.
    ''' </summary>
    Enum EntityType
        Contacts
        Users
    End Enum
#End Region

#Region " Member Variables "
    ''' <summary>
    ''' Backing fields for SelectedContacts and SelectedUsers. They are read at load to pre-tag rows
    ''' and replaced by each RefreshUI with the current tagged list.
    ''' </summary>
    Private _ContactList As ContactList
    Private _UserList As ContactList

    ''' <summary>
    ''' Full lists shown in the available grid. Their TaggedItems are the working selection.
    ''' </summary>
    Private _Contacts As ContactList
    Private _Users As ContactList

    Private _SelectedEntityType As EntityType = EntityType.Contacts
    ''' <summary>
    ''' Appended to "Select " for the window title, so "Contact" gives "Select Contact".
    ''' </summary>
    Private _EntityName As String = String.Empty

    ''' <summary>
    ''' Works as both input and output: a list set before Load is tagged as already chosen, and
    ''' after any change it holds the tagged users sorted by full name.
    ''' </summary>
    Property SelectedUsers() As ContactList
        Get
            Return _UserList
        End Get
        Set(ByVal value As ContactList)
            _UserList = value
        End Set
    End Property

    Property SelectedContacts() As ContactList
        Get
            Return _ContactList
        End Get
        Set(ByVal value As ContactList)
            _ContactList = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this rebuilds the column layout of both grids at once. It should be set before the
    ''' form loads, because setting it later clears the columns without loading the other list.
    ''' </summary>
    Property SelectedEntityType() As EntityType
        Get
            Return _SelectedEntityType
        End Get
        Set(ByVal Value As EntityType)
            _SelectedEntityType = Value

            ' Both grids are emptied first so that switching type never leaves the previous type's
            ' columns behind.
            Me.GridEX_Avaliable.RootTable.Columns.Clear()
            Me.GridEX_Selected.RootTable.Columns.Clear()

            Select Case Value

                Case EntityType.Users

                    ' Both cases add the same single 175-wide "Name" column. In the available grid
                    ' it is replaced once Load calls RetrieveStructure on the bound list.
                    Dim ColumName As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    ColumName.Caption = "Name"
                    ColumName.DataMember = "TBL_CONTACTS.FULLNAME"
                    ColumName.Width = 175
                    Me.GridEX_Selected.RootTable.Columns.Add(ColumName)

                    Dim ColumName1 As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    ColumName1.Caption = "Name"
                    ColumName1.DataMember = "TBL_CONTACTS.FULLNAME"
                    ColumName1.Width = 175
                    Me.GridEX_Avaliable.RootTable.Columns.Add(ColumName1)

                Case EntityType.Contacts

                    Dim ColumName As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    ColumName.Caption = "Name"
                    ColumName.DataMember = "TBL_CONTACTS.FULLNAME"
                    ColumName.Width = 175
                    Me.GridEX_Selected.RootTable.Columns.Add(ColumName)

                    Dim ColumName1 As New Janus.Windows.GridEX.GridEXColumn("TBL_CONTACTS.FULLNAME", Janus.Windows.GridEX.ColumnType.Text)
                    ColumName1.Caption = "Name"
                    ColumName1.DataMember = "TBL_CONTACTS.FULLNAME"
                    ColumName1.Width = 175
                    Me.GridEX_Avaliable.RootTable.Columns.Add(ColumName1)

            End Select
        End Set
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent has to run before anything else, because the grids it creates are
    ''' touched by the SelectedEntityType setter and by Load.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal sEntityName As String, ByVal PreferencesDIT As Preferences_Impact, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        _EntityName = sEntityName
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.HostApplicationType = HostApplicationType
        Me.ApplicationMode = ApplicationMode

        ' With no preferences supplied, a fresh set is built from the preference folder path, the
        ' workgroup path and the current database, so HostFramework must not be null here.
        If PreferencesDIT Is Nothing Then
            Preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
        Else
            Preferences = PreferencesDIT
        End If
    End Sub

#End Region

#Region "Form Events"
    ''' <summary>
    ''' Order matters here: the list is bound, previously chosen items are tagged, and only then is
    ''' the grid structure retrieved. RefreshUI runs last so it can shape columns and fill the
    ''' selected grid from those tags. Any exception is logged and the form stays open with whatever
    ''' was loaded.
    ''' </summary>
    Private Sub frmSelectContacts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Text = "Select " & Me._EntityName
            Select Case Me.SelectedEntityType

                Case EntityType.Users
                    ' If any descriptor below throws, the ones after it in this block are skipped
                    ' and loading carries on with those already added.
                    Me._Users = Users.GetUsersAsContactList(Me.HostFramework)
                    Try
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.ISUSER", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.COMPANYNAME", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.CATEGORY", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True))
                        Me._Users.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True))
                    Catch ex As Exception
                    End Try
                    ' The data source is set before tagging so that the tagged items refer to the
                    ' bound list. SelectedUsers being Nothing simply means nothing is
                    ' pre-selected.
                    Me.GridEX_Avaliable.DataSource = Me._Users
                    If Not Me.SelectedUsers Is Nothing Then
                        Me._Users.TaggedItems.Add(Me.SelectedUsers)
                    End If
                    ' RetrieveStructure builds the grid's columns from the list's descriptors, and
                    ' Refetch reloads the rows so they match.
                    Me.GridEX_Avaliable.RetrieveStructure()
                    Me.GridEX_Avaliable.Refetch()

                Case EntityType.Contacts


                    Dim bDefault As Boolean = True
                    ' A search view is hosted in Panel1.
                    Dim MyUrNote As New usrViewGeneric(Me.HostApplication, HostFramework, Nothing, GallanexEnumorators.EntityViewMode.View_Search, GallanexEnumorators.EntityTabMode.None, GallanexEnumorators.ComponentStyle.None, ACTData.ACTTableName.TBL_CONTACT, "Contact", Preferences, bDefault, String.Empty, String.Empty, String.Empty, Me.HostApplicationType, Me.ApplicationMode)
                    Me.Panel1.Controls.Add(MyUrNote)

                    ' The selection is the tags of _Contacts, so the contacts are loaded into the
                    ' available grid as the users are above; its buttons tag the grid's rows.
                    Me._Contacts = Me.HostFramework.Contacts.GetContacts(Nothing)
                    Try
                        Me._Contacts.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.ISUSER", True))
                        Me._Contacts.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                        Me._Contacts.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.COMPANYNAME", True))
                    Catch ex As Exception
                    End Try
                    Me.GridEX_Avaliable.DataSource = Me._Contacts
                    If Not Me.SelectedContacts Is Nothing Then
                        Me._Contacts.TaggedItems.Add(Me.SelectedContacts)
                    End If
                    Me.GridEX_Avaliable.RetrieveStructure()
                    Me.GridEX_Avaliable.Refetch()

            End Select

            ' Applies the column layout for the checkbox's current state and fills the selected
            ' grid from the tags just seeded.
            Me.RefreshUI()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectContactsLoad")
        End Try
    End Sub


    ''' <summary>
    ''' Each toggle redoes the layout, and it also refreshes the selected grid.
    ''' </summary>
    Private Sub uichkAllFields_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uichkAllFields.CheckedChanged
        Me.RefreshUI()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds both grids from current state. The available grid's columns depend on the
    ''' all-fields checkbox, while the selected grid is always rebuilt from the tags. Any failure is
    ''' logged, and the grids keep whatever state they had reached.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            ' Checked: every contact field not already on the list is added and all columns are
            ' shown. Unchecked: descriptors stay on the list and the extra columns are only
            ' hidden.
            If Me.uichkAllFields.Checked Then
                If Not HostFramework Is Nothing Then
                    Select Case Me.SelectedEntityType
                        Case EntityType.Users
                            Dim MyFieldDescriptors() As DBFieldDescriptor = Me.HostFramework.Contacts.GetFieldDescriptors()
                            Dim i As Integer = 0
                            While i < MyFieldDescriptors.Length
                                Dim N As ContactFieldDescriptor = MyFieldDescriptors(i)
                                ' Company name and full name are skipped by name. Any other field
                                ' is added only if HasFieldDescriptor finds no descriptor with
                                ' that name, so repeated toggling never adds the same field twice.
                                If N.Name <> "TBL_CONTACT.COMPANYNAME" And N.Name <> "TBL_CONTACT.FULLNAME" Then
                                    If Not HasFieldDescriptor(Me._Users, N.Name) Then
                                        Me._Users.FieldDescriptors.Add(N)
                                    End If
                                End If
                                i = i + 1
                            End While

                        Case EntityType.Contacts
                            Dim MyFieldDescriptors() As DBFieldDescriptor = Me.HostFramework.Contacts.GetFieldDescriptors()
                            Dim i As Integer = 0
                            While i < MyFieldDescriptors.Length
                                Dim N As ContactFieldDescriptor = MyFieldDescriptors(i)
                                If N.Name <> "TBL_CONTACT.COMPANYNAME" And N.Name <> "TBL_CONTACT.FULLNAME" Then
                                    If Not HasFieldDescriptor(Me._Contacts, N.Name) Then
                                        Me._Contacts.FieldDescriptors.Add(N)
                                    End If
                                End If
                                i = i + 1
                            End While

                    End Select
                End If
                ' The columns are cleared and retrieved again so that fields added just above
                ' appear in the grid.
                Me.GridEX_Avaliable.RootTable.Columns.Clear()
                Me.GridEX_Avaliable.RetrieveStructure()
                ' Auto-resize is turned off so that many columns keep their widths instead of
                ' being squeezed into the grid's width.
                Me.GridEX_Avaliable.ColumnAutoResize = False
            Else
                ' The Contacts and Users branches apply the same layout: only full name, company
                ' name and the user flag stay visible.
                Select Case Me.SelectedEntityType
                    Case EntityType.Contacts
                        Dim MyColumns As Janus.Windows.GridEX.GridEXColumnCollection = Me.GridEX_Avaliable.RootTable.Columns
                        For Each MyColumn As Janus.Windows.GridEX.GridEXColumn In MyColumns
                            If MyColumn.Key = "TBL_CONTACT.FULLNAME" Or MyColumn.Key = "TBL_CONTACT.COMPANYNAME" Or MyColumn.Key = "TBL_CONTACT.ISUSER" Then
                                MyColumn.Visible = True
                                ' The user flag becomes a fixed 20-wide image column with no
                                ' caption, showing image 0.
                                If MyColumn.Key = "TBL_CONTACT.ISUSER" Then
                                    MyColumn.Width = 20
                                    MyColumn.Caption = ""
                                    MyColumn.ImageIndex = 0
                                    MyColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                    MyColumn.AllowSize = False
                                End If
                            Else
                                MyColumn.Visible = False
                            End If
                        Next

                    Case EntityType.Users
                        Dim MyColumns As Janus.Windows.GridEX.GridEXColumnCollection = Me.GridEX_Avaliable.RootTable.Columns
                        For Each MyColumn As Janus.Windows.GridEX.GridEXColumn In MyColumns
                            If MyColumn.Key = "TBL_CONTACT.FULLNAME" Or MyColumn.Key = "TBL_CONTACT.COMPANYNAME" Or MyColumn.Key = "TBL_CONTACT.ISUSER" Then
                                MyColumn.Visible = True
                                If MyColumn.Key = "TBL_CONTACT.ISUSER" Then
                                    MyColumn.Width = 20
                                    MyColumn.Caption = ""
                                    MyColumn.ImageIndex = 0
                                    MyColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                    MyColumn.AllowSize = False
                                End If
                            Else
                                MyColumn.Visible = False
                            End If
                        Next

                End Select
                ' With only three visible columns, auto-resize lets them fill the grid's width.
                Me.GridEX_Avaliable.ColumnAutoResize = True
            End If

            Select Case Me.SelectedEntityType
                Case EntityType.Contacts
                    ' Asks the framework for the rows tagged in _Contacts, sorted by full name
                    ' ascending. That list replaces SelectedContacts, so the property always
                    ' reflects the current tags.
                    Me.SelectedContacts = Me.HostFramework.Contacts.GetTaggedContacts(New SortCriteria() {New SortCriteria(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)}, Me._Contacts)
                    ' Full name is added to the new list so the selected grid has a name field to
                    ' retrieve its structure from.
                    Me.SelectedContacts.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    Me.GridEX_Selected.DataSource = Me.SelectedContacts
                    Me.GridEX_Selected.RetrieveStructure()
                    Me.GridEX_Selected.Refetch()

                Case EntityType.Users
                    Me.SelectedUsers = Me.HostFramework.Contacts.GetTaggedContacts(New SortCriteria() {New SortCriteria(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)}, Me._Users)
                    Me.SelectedUsers.FieldDescriptors.Add(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.FULLNAME", True))
                    Me.GridEX_Selected.DataSource = Me.SelectedUsers
                    Me.GridEX_Selected.RetrieveStructure()
                    Me.GridEX_Selected.Refetch()
            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectGroupCompany_RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' Linear search by exact name over a list's descriptors. It returns False for a list with no
    ''' descriptors.
    ''' </summary>
    Friend Shared Function HasFieldDescriptor(ByVal List As ContactList, ByVal Name As String) As Boolean
        For Each D As DBFieldDescriptor In List.FieldDescriptors
            If D.Name = Name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' A double-click in the available grid adds its selected rows, just as the add button does.
    ''' </summary>
    Private Sub GridEX_Groups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Avaliable.DoubleClick
        Me.AddGroup()
    End Sub

    ''' <summary>
    ''' A double-click in the selected grid removes its selected rows, just as the remove button
    ''' does.
    ''' </summary>
    Private Sub GridEX_GroupsSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Selected.DoubleClick
        Me.RemoveGroup()
    End Sub

    ''' <summary>
    ''' Tags the data row of every row highlighted in the available grid and then refreshes. If
    ''' tagging throws, the error is shown in a message box and RefreshUI is skipped, because it
    ''' sits inside the Try.
    ''' </summary>
    Private Sub AddGroup()
        Try

            Select Case Me.SelectedEntityType

                Case EntityType.Contacts
                    ' Several highlighted rows are all tagged in one pass; tagging a row that is
                    ' already tagged is left to TaggedItems.
                    For Each GridEX_SelectedItem As GridEXSelectedItem In Me.GridEX_Avaliable.SelectedItems
                        Me._Contacts.TaggedItems.Add(GridEX_SelectedItem.GetRow.DataRow)
                    Next

                Case EntityType.Users
                    For Each GridEX_SelectedItem As GridEXSelectedItem In Me.GridEX_Avaliable.SelectedItems
                        Me._Users.TaggedItems.Add(GridEX_SelectedItem.GetRow.DataRow)
                    Next

            End Select
            Me.RefreshUI()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Untags the rows highlighted in the selected grid. Those rows come from the tagged list built
    ''' by RefreshUI, and they are removed from the source list's tags.
    ''' </summary>
    Private Sub RemoveGroup()
        Try
            Select Case Me.SelectedEntityType

                Case EntityType.Contacts
                    For Each GridEX_SelectedItem As GridEXSelectedItem In Me.GridEX_Selected.SelectedItems
                        Me._Contacts.TaggedItems.Remove(GridEX_SelectedItem.GetRow.DataRow)
                    Next

                Case EntityType.Users
                    For Each GridEX_SelectedItem As GridEXSelectedItem In Me.GridEX_Selected.SelectedItems
                        Me._Users.TaggedItems.Remove(GridEX_SelectedItem.GetRow.DataRow)
                    Next


            End Select

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try
        ' Sits outside the Try, so the grids are rebuilt even if a removal failed partway.
        Me.RefreshUI()
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddGroups.Click
        Me.AddGroup()
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Me.RemoveGroup()
    End Sub

    ''' <summary>
    ''' Tags every row the available grid currently reports by index. If it fails partway, rows
    ''' already tagged stay tagged and RefreshUI still runs.
    ''' </summary>
    Private Sub uiBtnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddAll.Click
        Try
            Dim I As Integer
            For I = 0 To Me.GridEX_Avaliable.RowCount - 1
                Dim MyRow As GridEXRow = Me.GridEX_Avaliable.GetRow(I)
                Select Case Me.SelectedEntityType
                    Case EntityType.Contacts
                        Me._Contacts.TaggedItems.Add(MyRow.DataRow)
                    Case EntityType.Users
                        Me._Users.TaggedItems.Add(MyRow.DataRow)
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Me.RefreshUI()
    End Sub

    ''' <summary>
    ''' Clearing the tags of the active list empties the selection, and RefreshUI then shows an
    ''' empty selected grid.
    ''' </summary>
    Private Sub uiBtnremoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnremoveAll.Click
        Select Case Me.SelectedEntityType
            Case EntityType.Contacts
                Me._Contacts.TaggedItems.Clear()
            Case EntityType.Users
                Me._Users.TaggedItems.Clear()
        End Select
        Me.RefreshUI()
    End Sub

#End Region

End Class
