' Shapes how a grid of custom-table sub-entity records looks and reacts to the user. As each row
' loads, cell text is rewritten: RTF becomes plain text, GUIDs in link columns become contact,
' opportunity, company or group names, contact and company columns list every attached name, and
' memo fields are shortened. Double-clicks, link clicks, selection changes and menu pop-ups then
' drive editing, navigation into the host application, e-mail, and which commands are enabled.
' Every handler shares HostFramework or HostApplication, ChildEntityManager, the
' RecordGUIDColumnKey column that ties a grid row to its sub-entity, the RTFTextBox used for text
' conversion, and column Tags that cache field descriptors between rows.
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Search
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views.DatacardViews
Imports Janus.Windows.GridEX
Imports Gallanex.Common.DocEngine
Imports System.IO
Imports Act.UI
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx

Namespace CustomControls

    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable

#Region "Members"

        'Only needed because of legacy conversion of RTF to ASC.

#End Region

#Region "Methods - USERCONTROL Events"

        ''' <summary>
        ''' Runs once per grid row as it loads, so every record row is reformatted before display.
        ''' It changes only what the cell shows (Text, and Value in a few cases). Group and other
        ''' non-record rows, and rows with no DataRow, are left untouched.
        ''' </summary>
        Private Sub GridEX_CustomTables_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_CustomTables.LoadingRow

            ' Every entity lookup below needs the host framework, so without it rows are shown
            ' exactly as stored.
            If HostFramework Is Nothing Then Return

            Try
                If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    If e.Row.DataRow IsNot Nothing Then
                        ' The row is put into edit mode before any cell Text or Value is assigned
                        ' in the loop.
                        e.Row.BeginEdit()
                        For Each cell As GridEXCell In e.Row.Cells

                            ' This inner Try covers only the RTF and GUID pass for one cell. A
                            ' failure there is logged and the loop still runs the second pass
                            ' below for the same cell and then moves on to the next cell.
                            Try

                                'Legacy bullshit.
                                If cell.Column.Visible And cell.Text.StartsWith("{\rtf1") Then
                                    ' Only visible columns are converted, and the conversion goes
                                    ' through the RTFTextBox control. Hidden columns keep their
                                    ' raw RTF.
                                    cell.Text = RTF.ConvertRTFtoTXT(cell.Text, RTFTextBox)
                                End If

                                ' A GUID in its usual hyphenated text form is 36 characters long
                                ' (32 hex digits plus 4 hyphens). This cheap length test screens
                                ' out most cells before the full SQL.IsGUID check runs.
                                If cell.Text.Length = 36 Then
                                    If SQL.IsGUID(cell.Text) Then
                                        'This is a new field type for Impact Suite.
                                        '28/04/2009
                                        If cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Link Then
                                            ' Only Link columns are resolved. The GUID is tried as
                                            ' a contact, then an opportunity, then a company, then
                                            ' a group, and the first match wins; IsResolved stops
                                            ' the later lookups. A GUID that matches none of them
                                            ' is left showing as the raw GUID text.
                                            Dim ClickedOnLink As Boolean = False

                                            'Force GUID conversion to textual entities - Contacts, Opps, Companies, Groups. These look up to ACT!.
                                            Dim IsResolved As Boolean = False

                                            Dim ContactEntity = Contacts.GetContactByGuid(HostFramework, New Guid(cell.Text))

                                            If ContactEntity IsNot Nothing Then
                                                ' The displayed GUID is replaced with the contact's
                                                ' name, read through vContactNameFieldDescriptor.
                                                ' The opportunity, company and group branches below
                                                ' do the same with their own name descriptors.
                                                cell.Text = CStr(vContactNameFieldDescriptor.GetValue(ContactEntity))
                                                If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Link Then
                                                    cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                                                End If
                                                IsResolved = True
                                            End If

                                            If IsResolved = False Then
                                                Dim OpportunityRecord = Opportunities.GetOpportunityByGuid(HostFramework, New Guid(cell.Text))
                                                If OpportunityRecord IsNot Nothing Then
                                                    cell.Text = CStr(vOpportunityNameFieldDescriptor.GetValue(OpportunityRecord))
                                                    If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Link Then
                                                        cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                                                    End If
                                                    IsResolved = True
                                                End If
                                            End If

                                            If IsResolved = False Then
                                                Dim CompanyEntity = Companies.GetCompanyByGuid(HostFramework, New Guid(cell.Text))

                                                If CompanyEntity IsNot Nothing Then
                                                    cell.Text = CStr(vCompanyNameFieldDescriptor.GetValue(CompanyEntity))
                                                    If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Link Then
                                                        cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                                                    End If
                                                    IsResolved = True
                                                End If
                                            End If

                                            If IsResolved = False Then
                                                Dim GroupEntity = Groups.GetGroupByGuid(HostFramework, New Guid(cell.Text))

                                                If GroupEntity IsNot Nothing Then
                                                    cell.Text = CStr(vGroupNameFieldDescriptor.GetValue(GroupEntity))
                                                    If cell.Column.ColumnType <> Janus.Windows.GridEX.ColumnType.Link Then
                                                        cell.Column.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                                                    End If
                                                    IsResolved = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ' Failures in the RTF/GUID pass are logged under "FormatRow",
                                ' which keeps them apart from whole-row failures logged further
                                ' down.
                                LogError.Write(ex, "FormatRow")
                            End Try


                            ' This second pass is independent of the first one, so a visible cell
                            ' can be rewritten by both passes.
                            If cell.Column.Visible Then

                                ' A "CONTACT CONTACT" column shows every contact attached to this
                                ' row's sub-entity. The sub-entity is found from the GUID stored
                                ' in the row's RecordGUIDColumnKey column and looked up through
                                ' ChildEntityManager.
                                If CStr(cell.Column.DataMember) = "CONTACT CONTACT" Then
                                    Dim CustomSubEntity As CustomSubEntityGallanex = Nothing
                                    If CustomSubEntity Is Nothing Then
                                        CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString()), ChildEntityManager)
                                    End If

                                    Dim ChildList = CustomSubEntity.GetContacts(Nothing)

                                    Dim NameFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
                                    ' The column Tag caches the contact name descriptor. The first
                                    ' row looks it up by "CONTACT Contact" and stores it, and
                                    ' every later row reuses it without another lookup.
                                    If TypeOf (cell.Column.Tag) Is Act.Framework.Contacts.ContactFieldDescriptor Then
                                        NameFieldDescriptor = DirectCast(cell.Column.Tag, Act.Framework.Contacts.ContactFieldDescriptor)
                                    Else
                                        NameFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("CONTACT Contact", HostFramework)
                                        cell.Column.Tag = NameFieldDescriptor
                                    End If

                                    Dim SB As String = String.Empty

                                    If ChildList IsNot Nothing Then
                                        For Each Item As Act.Framework.Contacts.Contact In ChildList
                                            If Not (NameFieldDescriptor.GetValue(Item) = Nothing) Then
                                                ' Names are joined with ", ". For example, "Ann"
                                                ' then "Bob" gives "Ann, Bob". An empty name after a
                                                ' real one still adds a separator, so "Ann", an
                                                ' empty name, then "Bob" gives "Ann, , Bob", while
                                                ' an empty first name adds nothing.
                                                SB = If(SB = String.Empty, "", SB & ", ") & NameFieldDescriptor.GetValue(Item).ToString()
                                                ' The first non-empty name becomes the cell Value
                                                ' only when the cell has no stored value (DBNull);
                                                ' any existing value is kept.
                                                If cell.Value Is DBNull.Value Then cell.Value = NameFieldDescriptor.GetValue(Item)
                                            Else
                                                SB = If(SB = String.Empty, "", SB & ", ")
                                            End If
                                        Next
                                    End If

                                    ' The text is replaced even when no contacts are attached, so
                                    ' such a cell shows blank.
                                    cell.Text = SB
                                End If

                                ' Same handling as the contact column above, but lists the
                                ' companies attached to the sub-entity, using the "COMPANY
                                ' Company" descriptor cached in the column Tag.
                                If CStr(cell.Column.DataMember) = "COMPANY COMPANY" Then

                                    Dim CustomSubEntity As CustomSubEntityGallanex = Nothing
                                    If CustomSubEntity Is Nothing Then
                                        CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(e.Row.DataRow(RecordGUIDColumnKey).ToString()), ChildEntityManager)
                                    End If

                                    Dim ChildList = CustomSubEntity.GetCompanies(Nothing)

                                    Dim NameFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
                                    If TypeOf (cell.Column.Tag) Is Act.Framework.Companies.CompanyFieldDescriptor Then
                                        NameFieldDescriptor = DirectCast(cell.Column.Tag, Act.Framework.Companies.CompanyFieldDescriptor)
                                    Else
                                        NameFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("COMPANY Company", HostFramework)
                                        cell.Column.Tag = NameFieldDescriptor
                                    End If

                                    Dim SB As String = String.Empty

                                    If ChildList IsNot Nothing Then
                                        For Each Item As Act.Framework.Companies.Company In ChildList
                                            If Not (NameFieldDescriptor.GetValue(Item) = Nothing) Then
                                                SB = If(SB = String.Empty, "", SB & ", ") & NameFieldDescriptor.GetValue(Item).ToString()
                                                If cell.Value Is DBNull.Value Then cell.Value = NameFieldDescriptor.GetValue(Item)
                                            Else
                                                SB = If(SB = String.Empty, "", SB & ", ")
                                            End If
                                        Next
                                    End If

                                    cell.Text = SB
                                End If

                                ' This only applies to columns whose Tag holds a custom-entity
                                ' field descriptor. The Tag is read as a
                                ' MutableEntityFieldDescriptor to get its field type.
                                If TypeOf (cell.Column.Tag) Is CustomEntityFieldDescriptor Then

                                    If CType(cell.Column.Tag, MutableEntityFieldDescriptor).ACTFieldType = Database.FieldDataType.Memo Then
                                        ' Memo text is converted through RTFTextBox with 40 passed
                                        ' to the converter. Value is set to the same text, so the
                                        ' cell's Text and Value agree afterwards.
                                        cell.Text = RTF.ConvertMEMOtoASC(cell.Text, RTFTextBox, 40)
                                        cell.Value = cell.Text
                                    End If

                                End If

                            End If

                        Next
                    End If
                End If
            Catch ex As Exception
                ' A failure outside the per-cell Try ends formatting for the rest of this row
                ' only. Other rows raise their own LoadingRow event and are formatted as normal.
                LogError.Write(ex, "GridEX1_FormattingRow")
            End Try

        End Sub

        ''' <summary>
        ''' The sender is used late-bound (GetRow, Row) and cast to GridEX only where a typed call
        ''' is needed. Double-clicking with no current row starts a new sub-item; otherwise the
        ''' current record is opened for editing.
        ''' </summary>
        Private Sub GridEX_CustomTables_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_CustomTables.DoubleClick

            Try

                If sender.GetRow(sender.row) Is Nothing Then
                    SubItemNew(True)
                Else

                    If sender.GetRow(sender.row).datarow IsNot Nothing Then
                        'UpdateData is required because changes in the gridEX aren't committed to the dataview until
                        'the row changes.
                        CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()
                        ' When the current row is not a record (for example a group row), the
                        ' current position is moved up one row at a time until a record row is
                        ' reached. The walk stops after 10000 steps, so it cannot run forever.
                        If Not (sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record) Then
                            Dim LoopCount As Integer = 0
                            Do While Not (sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record)
                                sender.Row = sender.Row - 1
                                LoopCount += 1
                                If LoopCount = 10000 Then Exit Do
                            Loop
                        End If

                        ' SubItemEdit receives the grid itself, which by now is positioned on a
                        ' record row.
                        SubItemEdit(CType(sender, Janus.Windows.GridEX.GridEX))
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "GridEX_CustomTables_DoubleClick")
            End Try

        End Sub

        ''' <summary>
        ''' The five edit, remove and delete commands are enabled exactly when at least one grid
        ''' item is selected, and disabled otherwise.
        ''' </summary>
        Private Sub GridEX_CustomTables_SelectionChanged(sender As Object, e As EventArgs) Handles GridEX_CustomTables.SelectionChanged

            If GridEX_CustomTables.SelectedItems.Count = 0 Then
                mnuEntityEdit1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityEdit2.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuRemove1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDelete1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDelete2.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                mnuEntityEdit1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuEntityEdit2.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuRemove1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuEntityDelete1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuEntityDelete2.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

        End Sub

        ''' <summary>
        ''' Opens whatever the clicked link cell shows. The text is tested in a fixed order: "WWW"
        ''' anywhere (any case) is opened as a web address, text containing "@" is treated as
        ''' e-mail, then an existing file, then an existing folder, and anything else navigates to
        ''' entities attached to the row. So text containing both "www" and "@" is opened as a web
        ''' address.
        ''' </summary>
        Private Sub GridEX1_LinkClicked(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_CustomTables.LinkClicked

            Try
                ' The text is read by the column's DataMember from the current row, so it is the
                ' displayed text, which may be a name resolved during row loading.
                Dim StrAssociation As String = sender.GetRow(sender.row).cells(e.Column.DataMember.ToString).text

                If StrAssociation.ToUpper.IndexOf("WWW") <> -1 Then

                    'Open web browser if a website field.
                    System.Diagnostics.Process.Start(StrAssociation)
                ElseIf StrAssociation.IndexOf("@") <> -1 Then
                    ' When the environment can e-mail, the row's sub-entity is looked up first and
                    ' the wait cursor is shown. The DataRow item must hold a Guid value for the
                    ' CType to succeed. If no sub-entity is found, nothing is sent.
                    If ActEnvironment.CanEmail Then
                        Dim CustomSubEntity As CustomSubEntityGallanex = Nothing
                        If CustomSubEntity Is Nothing Then
                            CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(CType(sender.GetRow(sender.row).DataRow.item(RecordGUIDColumnKey), Guid), ChildEntityManager)
                        End If
                        If CustomSubEntity IsNot Nothing Then
                            Dim HostCursor As Cursor = Cursor.Current
                            Cursor.Current = Cursors.WaitCursor
                            ' The e-mail helper is used when the host's e-mail manager can send.
                            ' Otherwise a mailto: address is started through the shell.
                            If HostApplication.UIEmailManager.CanEmail Then
                                Email.CreateEmailviaOutLook(StrAssociation)
                            Else
                                'Just a mailto - will not work well with attachments.
                                System.Diagnostics.Process.Start("mailto:" & StrAssociation)
                            End If

                            ' Puts back the cursor that was showing before the wait cursor was
                            ' set.
                            Cursor.Current = HostCursor
                        End If
                    Else
                        If HostApplication.UIEmailManager.CanEmail Then
                            Email.CreateEmailviaOutLook(StrAssociation)
                        Else
                            'Just a mailto - will not work well with attachments.
                            System.Diagnostics.Process.Start("mailto:" & StrAssociation)
                        End If
                    End If
                ElseIf File.Exists(StrAssociation) Then
                    System.Diagnostics.Process.Start(StrAssociation)
                ElseIf Directory.Exists(StrAssociation) Then
                    System.Diagnostics.Process.Start(StrAssociation)
                Else
                    'Resolve entity. Contact, Opportunity, Company, Group.

                    Dim CustomSubEntity As CustomSubEntityGallanex = Nothing
                    If CustomSubEntity Is Nothing Then
                        ' Here the row GUID is parsed from its text form, unlike the e-mail
                        ' branch, which casts the stored value directly.
                        CustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(sender.GetRow(sender.row).DataRow.item(RecordGUIDColumnKey).ToString), ChildEntityManager)
                    End If

                    If CustomSubEntity IsNot Nothing Then
                        ' The entity to open is chosen by the DataMember prefix, not by the
                        ' clicked text. Only the first word matters, and it is compared in upper
                        ' case.
                        If e.Column.DataMember.ToString.ToUpper.StartsWith("CONTACT ") Then
                            Dim ContactList = CustomSubEntity.GetContacts(Nothing)

                            If e.Column.DataMember.ToString.ToUpper.StartsWith("CONTACT COMPANY") Then
                                ' For a "CONTACT COMPANY" column, the company of the first
                                ' attached contact is opened. If there is no contact or that
                                ' company is not found, the click falls back to the plain contact
                                ' handling below. For example, three contacts whose first has no
                                ' company open a list view of all three.
                                Dim Item = If(ContactList.Count > 0, Companies.GetCompanyByGuid(HostFramework, CType(ContactList(0), Contact).CompanyID), Nothing)
                                If Item IsNot Nothing Then
                                    ACTAPPFunctions.ShowCompany(HostApplication, Item)
                                Else
                                    ' With no contacts a message is shown, with exactly one that
                                    ' contact opens, and with more the contact list view opens
                                    ' holding all attached contacts. The list case needs
                                    ' HostApplication to be an ActApplication.
                                    Select Case ContactList.Count
                                        Case 0
                                            MessageBox.Show("No contacts(s) attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Case 1
                                            ACTAPPFunctions.ShowContact(HostApplication, CType(ContactList(0), Contact))
                                        Case Else
                                            If HostApplication IsNot Nothing Then
                                                HostApplication.UIContactManager.ShowListView()
                                                Contacts.SetCurrentContactList(CType(HostApplication, ActApplication), ContactList)
                                            End If
                                    End Select
                                End If
                            Else
                                Select Case ContactList.Count
                                    Case 0
                                        MessageBox.Show("No contacts(s) attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Case 1
                                        ACTAPPFunctions.ShowContact(HostApplication, CType(ContactList(0), Contact))
                                    Case Else
                                        If HostApplication IsNot Nothing Then
                                            HostApplication.UIContactManager.ShowListView()
                                            Contacts.SetCurrentContactList(CType(HostApplication, ActApplication), ContactList)
                                        End If
                                End Select
                            End If
                            'Companies ########################################################################################################
                        ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("COMPANY ") Then
                            ' Only the first attached company is opened; any others are ignored.
                            ' The group and opportunity branches below follow the same pattern.
                            Dim CompanyList = CustomSubEntity.GetCompanies(Nothing)
                            If CompanyList.Count = 0 Then
                                MessageBox.Show("No companies attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                ACTAPPFunctions.ShowCompany(HostApplication, CompanyList(0))
                            End If
                            'Groups ###########################################################################################################
                        ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("GROUP ") Then
                            Dim GroupList = CustomSubEntity.GetGroups(Nothing)
                            If GroupList.Count = 0 Then
                                MessageBox.Show("No groups attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                ACTAPPFunctions.ShowGroup(HostApplication, GroupList(0))
                            End If
                            'Opportunity ######################################################################################################
                        ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ") Then
                            Dim OpportunityList = CustomSubEntity.GetOpportunities(Nothing)
                            If OpportunityList.Count = 0 Then
                                MessageBox.Show("No opportunities attached.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                ACTAPPFunctions.ShowOpportunity(HostApplication, OpportunityList(0))
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Any failure while opening a link is logged and swallowed, so a bad link never
                ' escapes the grid event.
                LogError.Write(ex, "GridEX1_LinkClicked")
            End Try


        End Sub

        ''' <summary>
        ''' Edit, duplicate and delete are enabled only when something is selected and the grid's
        ''' current row is a record row. This keeps them off for group or header rows even when an
        ''' item is selected.
        ''' </summary>
        Private Sub mnuEntity_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEntity.Popup

            If GridEX_CustomTables.SelectedItems.Count = 0 Then
                mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                If GridEX_CustomTables.GetRow.RowType() = Janus.Windows.GridEX.RowType.Record Then
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Else
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Toolbar commands are routed to the context menu's handler, so both share one command
        ''' dispatch.
        ''' </summary>
        Private Sub UiCommandBarAttach_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandBarAttach.CommandClick
            UiContextMenu1_CommandClick(sender, e)
        End Sub

#End Region

    End Class

End Namespace
