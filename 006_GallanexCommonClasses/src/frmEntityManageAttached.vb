' Shows and edits, in a grid, the contacts or companies attached to one custom sub-entity record.
' The table type passed to the constructor chooses which of the two is handled. PopulateUI builds
' the grid columns from fixed leading columns plus the caller's field descriptors, then loads the
' attached records and stores each record object in its row's Tag. The toolbar handlers create,
' pick, edit, replace or duplicate records through shared helper modules, write the resulting list
' back onto the sub-entity, and then call PopulateUI so the grid shows the new attachment set.
' Edit, Duplicate and double-click read the record from the first selected row's Tag. Selection
' changes toggle those buttons along with Replace.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Shared.Collections

Public Class frmEntityManageAttached
    ''' <summary>
    ''' Holds the latest list returned by a picker or dialog, as does CompanyList below. Each
    ''' handler overwrites it, so it is working storage rather than the attached set itself.
    ''' </summary>
    Private ContactList As ContactList
    Private CompanyList As CompanyList

    Private HostFramework As ActFramework
    Private HostApplication As Act.UI.ActApplication
    Private SubEntityItem As CustomSubEntityGallanex
    Private AryFieldlist As ArrayList
    ''' <summary>
    ''' Selects the contact or company branch in every method. Only TBL_CONTACT and TBL_COMPANY are
    ''' handled: PopulateUI adds no columns for any other value, and the toolbar handlers throw and
    ''' log.
    ''' </summary>
    Private TableType As ACTData.ACTTableName
    ''' <summary>
    ''' Entity labels handed to the pickers: the contact text goes to AttachContacts and the company
    ''' text goes to AttachCompanies.
    ''' </summary>
    Private _ACTEntityContactText As String = "Contact"
    Private _ACTEntityGroupText As String = "Group"
    Private _ACTEntityCompanyText As String = "Company"
    Private _ACTEntityOpportunityText As String = "Opportunity"
    Private _ACTEntityCustomTableText As String = "CustomTable"

    Public Sub New(ByVal hostApplication As Act.UI.ActApplication,
               ByVal hostFramework As ActFramework,
               ByVal subEntityItem As CustomSubEntityGallanex,
               ByVal tableType As ACTData.ACTTableName,
               ByVal aryFieldlist As ArrayList)

        ' This call is required by the designer.
        InitializeComponent()

        Me.HostApplication = hostApplication
        Me.HostFramework = hostFramework
        Me.SubEntityItem = subEntityItem
        Me.TableType = tableType
        Me.AryFieldlist = aryFieldlist
        ' Loading runs inside the constructor, so the grid is filled before the form can be shown
        ' and every argument must already be set.
        PopulateUI()

    End Sub

    Private Sub PopulateUI()
        Try
            Me.DataGridView1.Visible = True
            ' Columns are cleared and recreated on every call because each toolbar action ends by
            ' calling this method again.
            Me.DataGridView1.Columns.Clear()
            Me.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.FromArgb(200, 216, 235)
            Me.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    Me.Text = "Manage Contacts"

                    Dim col1 As New DataGridViewTextBoxColumn
                    With col1
                        .HeaderText = "Contact"
                        .Name = "Contact"
                        .DataPropertyName = "FULLNAME"
                        .Width = 130
                        Me.DataGridView1.Columns.Add(col1)
                    End With

                    Dim col2 As New DataGridViewTextBoxColumn
                    With col2
                        .HeaderText = "Company"
                        .Name = "Company"
                        Me.DataGridView1.Columns.Add(col2)
                    End With


                    ' Extra columns follow the fixed ones in AryFieldlist order. A field column is
                    ' added only when no column already has the field's display name as its Name.
                    For Each fd As DBFieldDescriptor In Me.AryFieldlist
                        Dim col As New DataGridViewTextBoxColumn
                        With col
                            .HeaderText = fd.DisplayName
                            .Name = fd.Name
                            .DataPropertyName = fd.ToString
                            If Not Me.DataGridView1.Columns.Contains(fd.DisplayName) Then
                                Me.DataGridView1.Columns.Add(col)
                            End If
                        End With
                    Next


                    ' One-element sort criteria on the last-name field, so GetContacts returns
                    ' records ordered by last name.
                    Dim cList1(0) As Act.Shared.Collections.SortCriteria
                    cList1(0) = New Act.Shared.Collections.SortCriteria(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)

                    'Sort on Last Name
                    If Me.SubEntityItem.GetContacts(cList1) IsNot Nothing Then
                        For Each c As Contact In Me.SubEntityItem.GetContacts(cList1)

                            ' Two fixed cells plus one per field: with three fields the array has
                            ' five slots, indices 0 to 4.
                            Dim arrayCells(2 + Me.AryFieldlist.Count - 1) As String
                            arrayCells(0) = c.LastName & ", " & c.FirstName
                            arrayCells(1) = c.Company
                            Dim cell As Integer = 0

                            ' The loop uses only its counter. Slots 0 and 1 are already set, and
                            ' slot n takes field n-2, so with three fields slots 2, 3 and 4 read
                            ' fields 0, 1 and 2. AryFieldlist holds Object items, so getvalue is
                            ' bound late at run time.
                            For Each cv As String In arrayCells
                                If cell > 1 Then
                                    arrayCells(cell) = Me.AryFieldlist(cell - 2).getvalue(c)
                                End If
                                cell = cell + 1
                            Next cv

                            Me.DataGridView1.Rows.Add(arrayCells)
                            ' The record object is kept in the row Tag, and Edit and Duplicate
                            ' read it back from the selected row.
                            Me.DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Tag = c
                        Next
                    End If

                    ' The final display order comes from this text sort on the "Last, First"
                    ' column, not from the criteria passed to GetContacts.
                    Me.DataGridView1.Sort(Me.DataGridView1.Columns("Contact"), ListSortDirection.Ascending)

                Case ACTData.ACTTableName.TBL_COMPANY
                    Me.Text = "Manage Companies"

                    Dim col1 As New DataGridViewTextBoxColumn
                    With col1
                        .HeaderText = "Company"
                        .Name = "Company"
                        .Width = 150
                        Me.DataGridView1.Columns.Add(col1)
                    End With

                    For Each fd As DBFieldDescriptor In Me.AryFieldlist
                        Dim col As New DataGridViewTextBoxColumn
                        With col
                            .HeaderText = fd.DisplayName
                            .Name = fd.Name
                            .DataPropertyName = fd.ToString
                            If Not Me.DataGridView1.Columns.Contains(fd.DisplayName) Then
                                Me.DataGridView1.Columns.Add(col)
                            End If
                        End With
                    Next

                    'Not sorting on query
                    If Me.SubEntityItem.GetCompanies(Nothing) IsNot Nothing Then
                        ' Companies are fetched without sort criteria; the grid sort on the
                        ' Company column below gives the display order.
                        For Each c As Act.Framework.Companies.Company In Me.SubEntityItem.GetCompanies(Nothing)

                            ' One fixed name cell plus one per field, so slot n takes field n-1:
                            ' with two fields, slots 1 and 2 read fields 0 and 1.
                            Dim arrayCells(1 + Me.AryFieldlist.Count - 1) As String
                            arrayCells(0) = c.Name
                            Dim cell As Integer = 0

                            For Each cv As String In arrayCells
                                If cell > 0 Then
                                    arrayCells(cell) = Me.AryFieldlist(cell - 1).getvalue(c)
                                End If
                                cell = cell + 1
                            Next cv

                            Me.DataGridView1.Rows.Add(arrayCells)
                            Me.DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Tag = c
                        Next
                    End If

                    Me.DataGridView1.Sort(Me.DataGridView1.Columns("Company"), ListSortDirection.Ascending)
            End Select
        Catch ex As Exception
            ' Failures are logged and not rethrown, so an error partway through loading leaves
            ' whatever columns and rows were added before it.
            Gallanex.Common.Utilities.LogError.Write(ex, "GetProjectEntityName")
        End Try
    End Sub


    Private Sub DataGridView1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles DataGridView1.Paint

        For index As Integer = 0 To Me.DataGridView1.Columns.Count - 1
            ' x_pos has no initializer, so Visual Basic keeps its value across iterations and it
            ' accumulates column widths. With columns 130 and 150 wide, lines are drawn at x = 131
            ' and x = 281, one pixel right of each column's right edge, down the full grid height.
            Dim x_pos As Integer
            x_pos += Me.DataGridView1.Columns(index).Width
            e.Graphics.DrawLine(System.Drawing.SystemPens.ControlLight, x_pos + 1, 0, x_pos + 1, Me.DataGridView1.Height)
        Next

    End Sub

    Private Sub AttachContacts()
        Try

            Dim exportResult As Boolean = False
            Dim currentItemSelected As Boolean = False
            Dim audienceType As Boolean = False

            ' Whatever list the picker returns decides the attached set below. Nothing changes
            ' nothing, an empty list clears all contacts, and any other list replaces them through
            ' SetContacts.
            Me.ContactList = CustomSubEntity.GetContactsfromPicker(Me.HostApplication, Me.HostFramework, Me.SubEntityItem, Me._ACTEntityContactText, currentItemSelected, exportResult, audienceType, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Desktop)

            If Me.ContactList IsNot Nothing Then
                If Me.ContactList.Count = 0 Then
                    Me.SubEntityItem.ClearContacts()
                Else
                    Me.SubEntityItem.SetContacts(Me.ContactList)
                End If

                ' The sub-entity is updated after the change, and only then is the grid reloaded.
                Me.SubEntityItem.Update()
                PopulateUI()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtContact_ButtonClick")
        End Try

    End Sub


    Private Sub AttachCompanies()
        Try

            ' Same rules as AttachContacts: Nothing leaves the companies as they are, an empty
            ' list clears them, and any other list replaces them.
            Me.CompanyList = CustomSubEntity.GetCompaniesFromPicker(Me.HostFramework, Me.SubEntityItem, Me._ACTEntityCompanyText)
            If Me.CompanyList IsNot Nothing Then

                If Me.CompanyList.Count = 0 Then
                    Me.SubEntityItem.ClearCompanies()
                Else
                    Me.SubEntityItem.SetCompanies(Me.CompanyList)
                End If

                Me.SubEntityItem.Update()
                PopulateUI()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtCompany_ButtonClick")
        End Try

    End Sub

    ''' <summary>
    ''' Creates a new contact or company through the shared dialog helper and attaches only the
    ''' first record of the returned list. A Nothing result attaches nothing.
    ''' </summary>
    Private Sub bbAddNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbAddNew.ItemClick
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    Me.ContactList = Contacts.ContactNew(Me.HostApplication, Me.HostFramework)
                    If Me.ContactList IsNot Nothing Then
                        CustomSubEntity.AddContactToEntity(Me.HostFramework, Me.SubEntityItem, Me.ContactList(0))
                    End If

                Case ACTData.ACTTableName.TBL_COMPANY
                    Me.CompanyList = Companies.CompanyNew(Me.HostApplication, Me.HostFramework)
                    If Me.CompanyList IsNot Nothing Then
                        CustomSubEntity.AddCompanyToEntity(Me.HostFramework, Me.SubEntityItem, Me.CompanyList(0))
                    End If

                Case Else
                    Throw New Exception(Me.TableType.ToString & " not supported on frmManageEntityAttach form.")

            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnAddNew_Click")
        End Try

        ' The reload runs outside the Try, so the grid is refreshed even when creation or
        ' attachment failed.
        PopulateUI()

    End Sub

    ''' <summary>
    ''' Picks existing records; each Attach method reloads the grid itself, so no PopulateUI call
    ''' follows here.
    ''' </summary>
    Private Sub bbAddExisiting_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbAddExisiting.ItemClick
        Try
            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    AttachContacts()

                Case ACTData.ACTTableName.TBL_COMPANY
                    AttachCompanies()

                Case Else
                    Throw New Exception(Me.TableType.ToString & " not supported on frmManageEntityAttach form.")

            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnAddNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the record in the first selected row and is also reached by double-click with Nothing
    ''' arguments. With no row selected, SelectedRows(0) throws, and the error is only logged before
    ''' the grid reloads.
    ''' </summary>
    Private Sub bbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbEdit.ItemClick
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    Dim cList1(0) As Act.Shared.Collections.SortCriteria
                    cList1(0) = New Act.Shared.Collections.SortCriteria(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)

                    ' The edit dialog receives the whole attached list sorted by last name plus
                    ' the selected contact, and the list it returns replaces the attached set.
                    Me.ContactList = Contacts.ContactEdit(Me.HostApplication, Me.HostFramework, Me.SubEntityItem.GetContacts(cList1), DirectCast(Me.DataGridView1.SelectedRows(0).Tag, Contact))
                    Me.SubEntityItem.SetContacts(Me.ContactList)

                Case ACTData.ACTTableName.TBL_COMPANY
                    Dim cfd As CompanyFieldDescriptor
                    ' The company name descriptor is looked up by its data member first, and by
                    ' the display name "Company" when that lookup gives Nothing.
                    cfd = Companies.GetCompanyFieldDescriptorByDataMember(Me.HostFramework, "TBL_COMPANY.NAME")
                    If cfd Is Nothing Then
                        'in case the dev-ex is in effect
                        cfd = Companies.GetCompanyFieldDescriptorByDisplayName(Me.HostFramework, "Company")
                    End If

                    Dim cList(0) As Act.Shared.Collections.SortCriteria
                    cList(0) = New Act.Shared.Collections.SortCriteria(cfd, ListSortDirection.Descending)

                    Me.CompanyList = Companies.CompanyEdit(Me.HostApplication, Me.HostFramework, Me.SubEntityItem.GetCompanies(cList), DirectCast(Me.DataGridView1.SelectedRows(0).Tag, Company))
                    Me.SubEntityItem.SetCompanies(Me.CompanyList)

                Case Else
                    Throw New Exception(Me.TableType.ToString & " not supported on frmManageEntityAttach form.")

            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnAddNew_Click")
        End Try

        PopulateUI()

    End Sub


    ''' <summary>
    ''' Offers to swap the attached set for one newly created record. The selected row is not used.
    ''' </summary>
    Private Sub bbReplace_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbReplace.ItemClick
        Try

            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT

                    ' The list is loaded from the record each time, so the count in the message
                    ' matches the attached set.
                    Me.ContactList = Me.SubEntityItem.GetContacts(Nothing)

                    Dim msg As String = "Replace the exising contact with a new contact?"

                    ' The prompt depends on the count: none or Nothing asks to add, exactly one
                    ' keeps the singular text, and more names the count, so three attached
                    ' contacts give "Replace the exising 3 contacts with a new contact?".
                    If Me.ContactList Is Nothing OrElse Me.ContactList.Count = 0 Then
                        msg = "No contacts attached. Add a new contact?"
                    Else
                        If Me.ContactList.Count > 1 Then
                            msg = "Replace the exising " & Me.ContactList.Count.ToString & " contacts with a new contact?"
                        End If
                    End If

                    If MessageBox.Show(msg, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        ' On Yes, the list from ContactNew replaces every attached contact through
                        ' SetContacts. A Nothing result leaves the set unchanged.
                        Me.ContactList = Contacts.ContactNew(Me.HostApplication, Me.HostFramework)
                        If Me.ContactList IsNot Nothing Then
                            Me.SubEntityItem.SetContacts(Me.ContactList)
                        End If
                    End If

                Case ACTData.ACTTableName.TBL_COMPANY

                    ' Companies follow the same count rules and replacement as contacts.
                    Me.CompanyList = Me.SubEntityItem.GetCompanies(Nothing)

                    Dim msg As String = "Replace the exising company with a new company?"

                    If Me.CompanyList Is Nothing OrElse Me.CompanyList.Count = 0 Then
                        msg = "No companies attached. Add a new company?"
                    Else
                        If Me.CompanyList.Count > 1 Then
                            msg = "Replace the exising " & Me.CompanyList.Count.ToString & " companies with a new company?"
                        End If
                    End If

                    If MessageBox.Show(msg, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        Me.CompanyList = Companies.CompanyNew(Me.HostApplication, Me.HostFramework)
                        If Me.CompanyList IsNot Nothing Then
                            Me.SubEntityItem.SetCompanies(Me.CompanyList)
                        End If
                    End If

                Case Else
                    Throw New Exception(Me.TableType.ToString & " not supported on frmManageEntityAttach form.")

            End Select

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnAddNew_Click")
        End Try

        PopulateUI()
    End Sub


    ''' <summary>
    ''' Copies the selected record, attaches the copy and opens the edit dialog on it.
    ''' </summary>
    Private Sub bbDuplicate_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbDuplicate.ItemClick
        Try
            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    Dim c As Contact = Nothing

                    c = Contacts.ContactDuplicate(Me.HostApplication, Me.HostFramework, DirectCast(Me.DataGridView1.SelectedRows(0).Tag, Contact))
                    If c IsNot Nothing Then
                        ' The copy is committed with Update before it is attached and loaded into
                        ' the edit dialog alongside the other attached records.
                        c.Update()
                        CustomSubEntity.AddContactToEntity(Me.HostFramework, Me.SubEntityItem, c)
                        Dim cList1(0) As Act.Shared.Collections.SortCriteria
                        cList1(0) = New Act.Shared.Collections.SortCriteria(Me.HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)
                        ' As in the Edit handler, the list the dialog returns replaces the
                        ' attached set.
                        Me.ContactList = Contacts.ContactEdit(Me.HostApplication, Me.HostFramework, Me.SubEntityItem.GetContacts(cList1), c)
                        Me.SubEntityItem.SetContacts(Me.ContactList)
                    End If


                Case ACTData.ACTTableName.TBL_COMPANY
                    Dim c As Act.Framework.Companies.Company = Nothing

                    c = Companies.CompanyDuplicate(Me.HostApplication, Me.HostFramework, DirectCast(Me.DataGridView1.SelectedRows(0).Tag, Act.Framework.Companies.Company))

                    If c IsNot Nothing Then
                        c.Update()
                        CustomSubEntity.AddCompanyToEntity(Me.HostFramework, Me.SubEntityItem, c)
                        Dim cfd As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByDataMember(Me.HostFramework, "TBL_COMPANY.NAME")
                        If cfd Is Nothing Then cfd = Companies.GetCompanyFieldDescriptorByDisplayName(Me.HostFramework, "Company")
                        Dim cList(0) As Act.Shared.Collections.SortCriteria
                        cList(0) = New Act.Shared.Collections.SortCriteria(cfd, ListSortDirection.Ascending)
                        Me.CompanyList = Companies.CompanyEdit(Me.HostApplication, Me.HostFramework, Me.SubEntityItem.GetCompanies(cList), c)
                        Me.SubEntityItem.SetCompanies(Me.CompanyList)
                    End If


                Case Else
                    Throw New Exception(Me.TableType.ToString & " not supported on frmManageEntityAttach form.")

            End Select

            ' Unlike the other handlers, the reload is inside the Try, so a failure skips it and
            ' the grid keeps its previous rows.
            PopulateUI()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnAddNew_Click")
        End Try

    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        bbEdit_ItemClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Edit, Replace and Duplicate are enabled only while a row is selected. The add buttons are
    ''' not touched here.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Try
            If Me.DataGridView1.SelectedRows.Count = 0 Then
                Me.bbDuplicate.Enabled = False
                Me.bbReplace.Enabled = False
                Me.bbEdit.Enabled = False
            Else
                Me.bbDuplicate.Enabled = True
                Me.bbReplace.Enabled = True
                Me.bbEdit.Enabled = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "DataGridView1.SelectionChanged")
        End Try
    End Sub

End Class
