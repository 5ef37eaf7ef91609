' Handles keyboard, selection, editing, deletion and link-click events for the Janus GridEX grid
' that usrGridExGeneric exposes inside this user control. Key presses map to copy, select-all,
' clear-selection and record navigation, and Enter reuses the double-click handler. Link clicks
' inspect the clicked cell's value and, depending on HostTableName, launch a web or mail target,
' open related Act contacts, companies, groups or opportunities, open a parent custom sub-entity,
' open a file or folder, or edit the row's own sub-entity. Editing is limited to manager-name
' columns, and deletion is vetoed through SubItemDelete. Most failures are written through
' LogError.Write rather than rethrown.
#Region " Imports "

Imports System.IO
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.ORM
Imports Act.Framework.CustomEntities
Imports Act.Framework.Tables
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Users
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.PickLists
Imports Act.Interfaces.Data
Imports Act.UI

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Gallanex.Common.GridEx

Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

#End Region


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region " Fields "

#End Region

#Region " Properties "
#End Region

#Region " GridEX "

    ''' <summary>
    ''' Each key test is a separate If, so one key event can match more than one branch. Ctrl+V is
    ''' matched but does nothing. Up and Down set e.Handled after calling the control's own
    ''' navigation methods, so the grid does not also move its current row.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            GridEX1_DoubleClickSelected(sender, New EventArgs)
        End If
        If e.Control AndAlso e.KeyCode = Keys.C Then
            ' Puts the grid's GetClipString text on the clipboard, so Ctrl+C copies what the grid
            ' itself renders as clip text.
            System.Windows.Forms.Clipboard.SetDataObject(usrGridExGeneric.GridEX.GetClipString)
        End If
        If e.Control AndAlso e.KeyCode = Keys.V Then
        End If
        If e.Control AndAlso e.KeyCode = Keys.A Then
            GridEXSelectAll(usrGridExGeneric.GridEX)
        End If
        If e.Control AndAlso e.KeyCode = Keys.D Then
            usrGridExGeneric.GridEX.SelectedItems.Clear()
        End If
        If e.KeyCode = Keys.Down Then
            Me.NavigationMoveNext()
            e.Handled = True
        End If
        If e.KeyCode = Keys.Up Then
            Me.NavigationMoveBack()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+A has two meanings. When EditMode equals 0 it selects the text of the current cell and
    ''' stops. Otherwise, provided SelectionMode is not 0, it adds every row index to SelectedItems.
    ''' The handlers are detached around the loop so that the per-row selection changes do not run
    ''' event code once for each row, and Row is set back to 0 afterwards. With RowCount 0 the loop
    ''' body never runs.
    ''' </summary>
    Private Sub GridEXSelectAll(ByVal grid As GridEX)
        If grid.EditMode = 0 Then
            grid.SelectCurrentCellText()
            Exit Sub
        End If
        If grid.SelectionMode <> 0 Then
            GridEXRemoveHandlers()
            grid.Row = 0
            For i As Integer = 0 To grid.RowCount - 1
                grid.SelectedItems.Add(i)
            Next
            GridEXAddHandlers()
            grid.Row = 0
        End If
    End Sub

    Private Sub GridEX1_GroupsChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.GroupsChangedEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_GroupsChanged")
        End Try
    End Sub

    ''' <summary>
    ''' On a read-only grid, clearing CurrentColumn after each selection change leaves no single
    ''' focused cell, so the selection is shown by whole rows.
    ''' </summary>
    Private Sub GridEX1_SelectionChanged2(ByVal sender As Object, ByVal e As System.EventArgs)
        If usrGridExGeneric.GridEX.AllowEdit = InheritableBoolean.False Then
            usrGridExGeneric.GridEX.CurrentColumn = Nothing
        End If
    End Sub

    Private Sub GridEX1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is late-bound here, which needs Option Strict Off. When the current row index is
        ' -2, the grid filter is reapplied. The same test also runs in CurrentCellChanging.
        If sender.Row = -2 Then


            GridExFunctions.ApplyFilter(usrGridExGeneric.GridEX)

        End If
    End Sub

    Private Sub GridEX1_CurrentCellChanging(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.CurrentCellChangingEventArgs)
        If sender.Row = -2 Then

            GridExFunctions.ApplyFilter(usrGridExGeneric.GridEX)

        End If
    End Sub

    Private Sub GridEX1_InitCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_InitCustomEdit")
        End Try
    End Sub

    Private Sub GridEX1_EndCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs)
        Try
            ' When a custom editor closes on the new-record row, UpdateData commits that row to
            ' the grid's data source.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.NewRecord Then
                CType(sender, GridEX).UpdateData()
            End If
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_EndCustomEdit")
        End Try
    End Sub

    Private Sub GridEX1_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            ' For a bound column the value is read from the underlying DataRow by DataMember. Any
            ' failure there is swallowed and leaves CellValue empty, which then falls through to
            ' the final edit branch. An unbound column uses the cell's display text.
            Dim CellValue As String = String.Empty
            If e.Column.BoundMode = ColumnBoundMode.Bound Then
                Try
                    CellValue = sender.GetRow(sender.row).DataRow.Item(e.Column.DataMember.ToString).ToString
                Catch ex As Exception

                End Try
            Else
                CellValue = sender.GetRow(sender.row).cells(e.Column.DataMember).text
            End If
            ' The order of tests decides the action. A value containing "www" in any case is
            ' launched as a web target before the "@", column-prefix, file and folder tests are
            ' tried. For example, a folder path that contains "www" is opened by Process.Start
            ' through the first branch.
            If CellValue.ToUpper.IndexOf("WWW") <> -1 Then
                System.Diagnostics.Process.Start(CellValue)
            ElseIf CellValue.IndexOf("@") <> -1 Then
                ' When the Act environment can send email, a message is created for the contacts
                ' of the row's sub-entity. Otherwise the value is prefixed with "mailto:" and
                ' handed to the shell.
                If ActEnvironment.CanEmail Then
                    Dim ContactItem As CustomSubEntityGallanex = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)
                    If Not ContactItem Is Nothing Then
                        HostApplication.UIEmailManager.CreateEmailForContactList(ContactItem.GetContacts(Nothing))
                    End If
                Else
                    CellValue = "mailto:" & CellValue
                    System.Diagnostics.Process.Start(CellValue)
                End If
            ElseIf e.Column.DataMember.StartsWith("CONTACT ") Then
                ' For History, Activity, Multilist and Notes hosts the related record is edited.
                ' For Companies, Contacts, Groups and Opportunities hosts the GoTo method
                ' navigates to it. Any other host table does nothing.
                Select Case HostTableName
                    Case ACTTableName.History, ACTTableName.Activty, ACTTableName.Multilist, ACTTableName.Notes
                        ' The "CONTACT COMPANY" column resolves the company through the row
                        ' contact's CompanyID. If a company is found it becomes the application's
                        ' current company and is edited; otherwise the contact itself is edited.
                        If e.Column.DataMember = "CONTACT COMPANY" Then

                            Dim contact As Contact = GetContact(usrGridExGeneric.GridEX.GetRow)
                            Dim Company As Company
                            Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, contact.CompanyID)
                            If Not Company Is Nothing Then
                                HostApplication.ApplicationState.CurrentCompany = Company
                                CompanyEdit()
                            Else
                                ContactEdit()
                            End If

                        Else
                            ContactEdit()
                        End If
                    Case ACTTableName.Companies
                        GoToContact()
                    Case ACTTableName.Contacts
                        GoToContact()
                    Case ACTTableName.Groups
                        GoToContact()
                    Case ACTTableName.Opportunties
                        GoToContact()
                End Select
            ElseIf e.Column.DataMember.StartsWith("COMPANY ") Then
                Select Case HostTableName
                    Case ACTTableName.History, ACTTableName.Activty, ACTTableName.Multilist, ACTTableName.Notes

                        CompanyEdit()

                    Case ACTTableName.Companies

                        GoToCompany()
                    Case ACTTableName.Contacts
                        GoToCompany()
                    Case ACTTableName.Groups

                        GoToCompany()
                    Case ACTTableName.Opportunties
                        GoToCompany()

                End Select
            ElseIf e.Column.DataMember.StartsWith("GROUP ") Then
                Select Case HostTableName
                    Case ACTTableName.History, ACTTableName.Activty, ACTTableName.Multilist, ACTTableName.Notes

                        GroupEdit()

                    Case ACTTableName.Companies
                        GoToGroup()
                    Case ACTTableName.Contacts
                        GoToGroup()
                    Case ACTTableName.Groups

                        GoToGroup()
                    Case ACTTableName.Opportunties
                        GoToGroup()

                End Select
            ElseIf e.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                Select Case HostTableName
                    Case ACTTableName.History, ACTTableName.Activty, ACTTableName.Multilist, ACTTableName.Notes

                        OpportunityEdit()

                    Case ACTTableName.Companies
                        GoToOpportunity()
                    Case ACTTableName.Contacts
                        GoToOpportunity()
                    Case ACTTableName.Groups

                        GoToOpportunity()
                    Case ACTTableName.Opportunties
                        GoToOpportunity()

                End Select
            ElseIf String.Concat(EntityName, " ParentEntityName").ToUpper = e.Column.DataMember.ToUpper Then

                Dim Item As CustomSubEntityGallanex = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)
                If Item Is Nothing Then
                Else
                    Dim ParentGuid As String = String.Empty
                    Dim ParrentEntityName As String = String.Empty
                    ' Both the parent GUID and the parent entity name come from the sub-entity's
                    ' field descriptors. A null value leaves the corresponding string empty, and
                    ' either one being empty produces the "not attached" message.
                    If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Item) Is Nothing = False Then
                        ParentGuid = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Item).ToString
                    End If
                    If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Item) Is Nothing = False Then
                        ParrentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Item))
                    End If
                    If ParentGuid = String.Empty Or ParrentEntityName = String.Empty Then
                        MessageBox.Show("This record is not attached to a parent.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' The parent's entity manager is looked up by name, and the parent record
                        ' is fetched by its GUID. A non-GUID ParentEntityID makes New Guid throw,
                        ' and the outer Catch logs that exception. If no parent record is found,
                        ' nothing happens.
                        Dim EntityLink As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ParrentEntityName)
                        Dim gg As New Guid(ParentGuid)
                        Dim MainCustom As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(gg, EntityLink)
                        If Not MainCustom Is Nothing Then

                            CustomSubEntity.SubEntityItemEdit(HostFramework, EntityViewMode, EntityTabMode, MainCustom, Nothing, EntityLink)

                        End If


                    End If
                End If
            ElseIf IO.File.Exists(CellValue) Then

                System.Diagnostics.Process.Start(CellValue)
            ElseIf IO.Directory.Exists(CellValue) Then

                System.Diagnostics.Process.Start(CellValue)

            Else

                ' Fallback: edit the row's own sub-entity, then reload the list so that any saved
                ' changes appear in the grid.
                Dim Item As CustomSubEntityGallanex = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow)
                SubItemEdit(Item)
                RefreshList()

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX1_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Deletion goes ahead only when SubItemDelete returns True. A False result or an exception
    ''' cancels the grid's delete.
    ''' </summary>
    Private Sub GridEX1_DeletingRecords(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If SubItemDelete() = False Then
                e.Cancel = True
            End If
        Catch ex As Exception
            MessageBox.Show("GridEX1_DeletingRecords")
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Only columns whose Tag contains "MANAGER.NAME" can be edited, and every other column is
    ''' cancelled. A column with no Tag throws on ToString and is cancelled through the Catch after
    ''' the message is shown.
    ''' </summary>
    Private Sub GridEX1_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Try
            Dim FieldName As String = e.Column.Key
            Dim ColumnPickList As PickList
            ColumnPickList = Nothing
            If e.Column.Tag.ToString.Contains("MANAGER.NAME") = True Then
                e.Column.HasValueList = True
                e.Column.LimitToList = True
                Dim vll As GridEXValueListItemCollection = e.Column.ValueList
                vll.Clear()
                ' The value list is rebuilt on every edit from the framework's users. IDs are
                ' assigned in array order starting at 1, so three users get the values 1, 2 and 3
                ' with their display names as text. LimitToList prevents typing a name that is not
                ' in the list.
                Dim Users() As User = HostFramework.Users.Users

                Dim ID As Integer = 1

                For Each user As User In Users

                    vll.Add(New GridEXValueListItem(ID, user.DisplayName))
                    ID = ID + 1
                Next
                e.Column.EditType = EditType.DropDownList
                e.Column.CompareTarget = ColumnCompareTarget.SelectedValue
                e.Column.DefaultGroupInterval = GroupInterval.Value
            Else
                e.Cancel = True
            End If


            If Not ColumnPickList Is Nothing Then
                If e.Column.HasValueList = False Then e.Column.HasValueList = True
                If e.Column.LimitToList = True Then e.Column.LimitToList = False

                Dim grcl As GridEXValueListItemCollection = e.Column.ValueList
                grcl.Clear()
                For i1 As Integer = 0 To ColumnPickList.Items.Count - 1
                    grcl.Add(New GridEXValueListItem(ColumnPickList.Items.Item(i1).Value, ColumnPickList.Items.Item(i1).Value))
                Next
                If e.Column.EditType <> EditType.Combo Then e.Column.EditType = EditType.Combo
                If e.Column.CompareTarget <> ColumnCompareTarget.SelectedValue Then e.Column.CompareTarget = ColumnCompareTarget.SelectedValue
                If e.Column.DefaultGroupInterval <> GroupInterval.Value Then e.Column.DefaultGroupInterval = GroupInterval.Value
            End If

        Catch ex As Exception
            MessageBox.Show("Due to a limitation in ACT! this field could not be edited. #EditCell 45")
            e.Cancel = True
        End Try




    End Sub

    Private Sub GridEX1_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            ' For manager-name columns, the loop scans the users and exits at the first one whose
            ' DisplayName equals the edited cell's text. Any other column only shows a message
            ' that the field cannot be updated.
            If e.Column.Tag.ToString.Contains("MANAGER.NAME") = True Then
                Dim Users() As User = HostFramework.Users.Users
                For Each user As User In Users
                    If user.DisplayName = usrGridExGeneric.GridEX.GetRow(usrGridExGeneric.GridEX.Row).Cells.Item(e.Column).Text Then Exit For
                Next
            Else
                MessageBox.Show("Unknown ACT! field: " & e.Column.Key & vbCr & "Can not update at this time.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_CellUpdated")
        End Try
    End Sub

    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            ' The column key is upper-cased and searched for inside "ISCLEARED,ISPRIVATE". For
            ' example, "IsPrivate" gives 10 and "IsCleared" gives 0, so both continue, while a key
            ' that is not part of that text gives -1 and the handler returns.
            If "ISCLEARED,ISPRIVATE".IndexOf(e.Column.Key.ToUpper) = -1 Then
                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_CellValueChanged")
        End Try

    End Sub

#End Region

End Class
