' Handles edits in a Janus GridEX view whose columns carry ACT! framework field descriptors in
' their Tag, so each column maps to one ACT! entity field. When editing starts, read-only fields
' are blocked, and a field with a pick list becomes a drop-down filled from that list. Once a cell
' is updated, the new value is written to the ACT! entity behind the current row, which is then
' saved with Update. Row deletion defers to SubItemDelete. Errors are shown in a message box and
' logged through Write rather than passed on.
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Interfaces
Imports Gallanex.Common
Imports Gallanex.Common.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Issues
Imports Act.Framework.Opportunities
Imports Act.Framework.Notes
Imports Act.Framework.Histories

Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities

Imports Gallanex.ACT
Imports Gallanex.Common.Utilities.LogError

Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX

Imports DevExpress.XtraEditors.Repository


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "  proj Grid Events      "

    ''' <summary>
    ''' SubItemDelete decides whether the delete goes ahead; returning False sets Cancel so the grid
    ''' keeps the rows, and an exception from it cancels as well.
    ''' </summary>
    Private Sub GridEX1_DeletingRecords(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If Not SubItemDelete() Then e.Cancel = True
        Catch
            MessageBox.Show("GridEX1_DeletingRecords")
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Picks the editor for a cell from the type of descriptor in the column's Tag. Only the eight
    ''' descriptor types below are checked; a Tag of any other type leaves editing allowed, pl stays
    ''' Nothing, and the column is left unchanged.
    ''' </summary>
    Private Sub GridEX1_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Dim pl As Act.Framework.PickLists.PickList = Nothing
        Try
            ' In every branch, a read-only field cancels the edit and an editable one looks up its
            ' pick list by descriptor.
            If TypeOf e.Column.Tag Is CustomEntityFieldDescriptor Then
                Dim ct As CustomEntityFieldDescriptor = CType(e.Column.Tag, CustomEntityFieldDescriptor)
                If Not ct.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(ct)
                Else
                    e.Cancel = True
                End If

            ElseIf TypeOf e.Column.Tag Is ActivityFieldDescriptor Then
                Dim ACTFieldDis As ActivityFieldDescriptor = CType(e.Column.Tag, ActivityFieldDescriptor)
                If Not ACTFieldDis.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(ACTFieldDis)
                Else
                    e.Cancel = True
                End If

            ElseIf TypeOf e.Column.Tag Is ContactFieldDescriptor Then
                Dim ct As ContactFieldDescriptor = CType(e.Column.Tag, ContactFieldDescriptor)
                If Not ct.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(ct)
                Else
                    e.Cancel = True
                End If

            ElseIf TypeOf e.Column.Tag Is CompanyFieldDescriptor Then
                Dim cf As CompanyFieldDescriptor = CType(e.Column.Tag, CompanyFieldDescriptor)
                If Not cf.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(cf)
                Else
                    e.Cancel = True
                End If

            ElseIf TypeOf e.Column.Tag Is GroupFieldDescriptor Then
                Dim cf As GroupFieldDescriptor = CType(e.Column.Tag, GroupFieldDescriptor)
                If Not cf.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(cf)
                Else
                    e.Cancel = True
                End If

            ElseIf TypeOf e.Column.Tag Is OpportunityFieldDescriptor Then
                Dim ct As OpportunityFieldDescriptor = CType(e.Column.Tag, OpportunityFieldDescriptor)
                If Not ct.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(ct)
                Else
                    e.Cancel = True
                End If

            ElseIf TypeOf e.Column.Tag Is NoteFieldDescriptor Then
                Dim ct As NoteFieldDescriptor = CType(e.Column.Tag, NoteFieldDescriptor)
                If Not ct.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(ct)
                Else
                    e.Cancel = True
                End If

            ElseIf TypeOf e.Column.Tag Is HistoryFieldDescriptor Then
                Dim ct As HistoryFieldDescriptor = CType(e.Column.Tag, HistoryFieldDescriptor)
                If Not ct.IsReadOnly Then
                    pl = HostFramework.PickLists.GetPickLists()(ct)
                Else
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            MessageBox.Show("Unknown ACT! field: " + e.Column.Key + vbCr + "Can not update at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Write(ex, "GridEX1_CellUpdated")
        End Try


        ' pl is set only when the field was editable and the lookup did not throw, so read-only or
        ' unknown columns skip the value-list setup.
        If Not pl Is Nothing Then
            ' LimitToList is switched off so the grid does not require the entered value to be one
            ' of the listed items.
            If Not e.Column.HasValueList Then e.Column.HasValueList = True
            If e.Column.LimitToList Then e.Column.LimitToList = False
            With e.Column.ValueList
                ' The list is cleared and refilled on each edit, so it always mirrors the pick
                ' list as it is now rather than items from an earlier edit.
                .Clear()
                For i As Integer = 0 To pl.Items.Count - 1
                    ' Each pick-list value serves as both the stored value and the shown text, so
                    ' an item "Hot" stores and displays "Hot".
                    .Add(New GridEXValueListItem(pl.Items.Item(i).Value, CStr(pl.Items.Item(i).Value)))
                Next i
            End With

            ' Properties are assigned only when they differ, so repeated edits do not reset
            ' settings that are already in place.
            If Not e.Column.EditType = EditType.DropDownList Then e.Column.EditType = EditType.DropDownList
            If Not e.Column.DefaultGroupInterval = GroupInterval.Text Then e.Column.DefaultGroupInterval = GroupInterval.Text

        End If
    End Sub

    ''' <summary>
    ''' Writes an edited cell back to ACT!. Each branch resolves the entity for the grid's current
    ''' row through the matching Get helper, sets the field from the cell's value with the column's
    ''' descriptor, and then calls Update to save it. If no entity is found, nothing is written.
    ''' </summary>
    Private Sub GridEX1_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            If TypeOf e.Column.Tag Is CustomEntityFieldDescriptor Then
                Dim ssubEtity As CustomSubEntity = GetCustomSubEntity(usrGridExGeneric.GridEX.CurrentRow)
                If Not ssubEtity Is Nothing Then
                    Dim ACTFieldDis As CustomEntityFieldDescriptor = CType(e.Column.Tag, CustomEntityFieldDescriptor)
                    ACTFieldDis.SetValue(ssubEtity, usrGridExGeneric.GridEX.GetValue(e.Column))
                    ssubEtity.Update()
                End If

            ElseIf TypeOf e.Column.Tag Is ActivityFieldDescriptor Then
                Dim activityItem As Act.Framework.Activities.Activity = GetActivity(usrGridExGeneric.GridEX.CurrentRow)
                If Not activityItem Is Nothing Then
                    Dim ACTFieldDis As ActivityFieldDescriptor = CType(e.Column.Tag, ActivityFieldDescriptor)
                    ACTFieldDis.SetValue(activityItem, usrGridExGeneric.GridEX.GetValue(e.Column))
                    activityItem.Update()
                End If

            ElseIf TypeOf e.Column.Tag Is ContactFieldDescriptor Then
                Dim ct As ContactFieldDescriptor = CType(e.Column.Tag, ContactFieldDescriptor)
                Dim contct As Contact = GetContact(usrGridExGeneric.GridEX.CurrentRow)
                If Not contct Is Nothing Then
                    ct.SetValue(contct, usrGridExGeneric.GridEX.GetValue(e.Column))
                    contct.Update()
                End If

            ElseIf TypeOf e.Column.Tag Is CompanyFieldDescriptor Then
                Dim cf As CompanyFieldDescriptor = CType(e.Column.Tag, CompanyFieldDescriptor)
                Dim co As Company = Nothing
                ' Where a company field goes depends on the host table. In an activities view, the
                ' edit goes to the first company attached to that activity. In a companies view,
                ' it goes to the row's company. For any other table, co stays Nothing and the edit
                ' is not saved.
                Select Case HostTableName

                    Case ACTData.ACTTableName.Activities
                        Dim activityItem As Act.Framework.Activities.Activity = GetActivity(usrGridExGeneric.GridEX.GetRow)
                        If Not activityItem Is Nothing Then
                            ' With no attached company, the user is told, and the cell is blanked
                            ' so the grid does not show a value that was never saved.
                            If activityItem.GetCompanies.Count = 0 Then
                                MessageBox.Show("Not Company attached to this activity. Can not update at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                usrGridExGeneric.GridEX.SetValue(e.Column, "")
                            Else
                                co = activityItem.GetCompanies(0)
                            End If
                        End If

                    Case ACTData.ACTTableName.Companies
                        co = GetCompany(usrGridExGeneric.GridEX.CurrentRow)

                End Select

                If Not co Is Nothing Then
                    cf.SetValue(co, usrGridExGeneric.GridEX.GetValue(e.Column))
                    co.Update()
                End If


            ElseIf TypeOf e.Column.Tag Is GroupFieldDescriptor Then
                Dim cf As GroupFieldDescriptor = CType(e.Column.Tag, GroupFieldDescriptor)
                Dim grp As Group = GetGroup(usrGridExGeneric.GridEX.CurrentRow)
                If Not grp Is Nothing Then
                    cf.SetValue(grp, usrGridExGeneric.GridEX.GetValue(e.Column))
                    grp.Update()
                End If

            ElseIf TypeOf e.Column.Tag Is OpportunityFieldDescriptor Then
                Dim ct As OpportunityFieldDescriptor = CType(e.Column.Tag, OpportunityFieldDescriptor)
                Dim opp As Opportunity = GetOpportunity(usrGridExGeneric.GridEX.CurrentRow)
                If Not opp Is Nothing Then
                    ct.SetValue(opp, usrGridExGeneric.GridEX.GetValue(e.Column))
                    opp.Update()
                End If

            ElseIf TypeOf e.Column.Tag Is MutableEntityFieldDescriptor AndAlso Not TypeOf e.Column.Tag Is NoteFieldDescriptor AndAlso Not TypeOf e.Column.Tag Is HistoryFieldDescriptor Then
                Dim opp As Opportunity = GetOpportunity(usrGridExGeneric.GridEX.CurrentRow)
                If Not opp Is Nothing Then
                    Dim fa As MutableEntityFieldDescriptor = CType(e.Column.Tag, MutableEntityFieldDescriptor)
                    fa.SetValue(opp, usrGridExGeneric.GridEX.GetValue(e.Column))
                    opp.Update()
                End If

            ElseIf TypeOf e.Column.Tag Is NoteFieldDescriptor Then
                Dim n As Note = GetNote(usrGridExGeneric.GridEX.CurrentRow)
                If Not n Is Nothing Then
                    Dim ct As NoteFieldDescriptor = CType(e.Column.Tag, NoteFieldDescriptor)
                    ct.SetValue(n, usrGridExGeneric.GridEX.GetValue(e.Column))
                    n.Update()
                End If

            ElseIf TypeOf e.Column.Tag Is HistoryFieldDescriptor Then
                Dim n As History = GetHistory(usrGridExGeneric.GridEX.CurrentRow)
                If Not n Is Nothing Then
                    Dim ct As HistoryFieldDescriptor = CType(e.Column.Tag, HistoryFieldDescriptor)
                    ct.SetValue(n, usrGridExGeneric.GridEX.GetValue(e.Column))
                    n.Update()
                End If

            End If
        Catch ex As Exception
            ' Any failure in resolving, setting or saving shows the column key to the user and
            ' logs the exception, so the grid event itself never throws.
            MessageBox.Show("Unknown ACT! field: " & e.Column.Key & vbCr & "Can not update at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Write(ex, "GridEX1_CellUpdated")
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to keys found inside the text "ISCLEARED,ISPRIVATE". For any key that is not a
    ''' substring of it, IndexOf returns -1 and the handler exits.
    ''' </summary>
    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Dim _tempStr As String
        Try
            ' The key is upper-cased first so the match ignores case; for example, "IsPrivate"
            ' becomes "ISPRIVATE" and is found at index 10.
            _tempStr = e.Column.Key.ToUpper
            If "ISCLEARED,ISPRIVATE".IndexOf(_tempStr) = -1 Then Exit Sub
        Catch ex As Exception
            Write(ex, "GridEX1_CellValueChanged")
        End Try

    End Sub
#End Region

End Class
