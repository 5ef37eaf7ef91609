#Region "Imports"

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.MutableEntities
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Imports Janus.Windows.GridEX
Imports DevExpress.XtraEditors

#End Region

Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' Opens the selected record for editing, or starts a new one when the current position has
    ''' no row. Errors are logged, not raised.
    ''' </summary>
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' sender is used late-bound as the grid. With no row under the current position, a
            ' new item is started instead of an edit.
            If sender.GetRow(sender.row) Is Nothing Then
                Me.SubItemNew()
                Exit Sub
            End If

            ' Rows with no data row are ignored, so nothing opens.
            If sender.GetRow(sender.row).datarow IsNot Nothing Then
                ' Commits pending cell edits to the data source before the record is opened.
                CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()
                If Not sender.GetRow(sender.row).RowType = RowType.Record Then
                    Dim l As Integer = 0
                    ' Moves up one row at a time from a group header or other non-record row
                    ' to the nearest record row above, so SubItemEdit opens a real record.
                    Do Until sender.GetRow(sender.row).RowType = RowType.Record
                        sender.Row -= 1
                        l += 1
                        ' Caps the walk at 10000 steps so it ends even when no record row lies
                        ' above.
                        If l = 10000 Then
                            Exit Do
                        End If
                    Loop
                End If

                ' The wait cursor is set just before SubItemEdit so it shows while the record
                ' opens.
                Cursor.Current = Cursors.WaitCursor
                Me.SubItemEdit()
            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX1_DoubleClick")

        End Try

    End Sub


    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        Try

            ' A column button opens the record exactly as a double-click does. The arguments
            ' object is passed on, but the double-click path does not read it.
            GridEX1_DoubleClick(sender, e)

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_ColumnButtonClick")

        End Try
    End Sub

    Private Sub GridEX_Files_CurrentLayoutChanging(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Stores the grid's current settings into the outgoing layout before another one
            ' becomes current, so changes made in it are kept.
            If Me.usrGridExGeneric.GridEX.CurrentLayout IsNot Nothing Then
                Me.usrGridExGeneric.GridEX.CurrentLayout.Update()
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Files_CurrentLayoutChanging")
        End Try
    End Sub

    ''' <summary>
    ''' Sorts by the clicked column. For each record type it looks up the current sort to decide
    ''' the direction, stores the result as criteria, flips the order of a matching group and
    ''' reloads the list.
    ''' </summary>
    Private Sub GridEX1_ColumnHeaderClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try

            Dim swDebug As New Stopwatch
            swDebug.Start()

            Cursor.Current = Cursors.WaitCursor
            ' Clears every root column's arrow so only the clicked column shows one
            ' afterwards.
            For Each col As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                col.SortIndicator = SortIndicator.None
            Next

            ' The key starts with its constructor's default order. Wherever a branch flips from
            ' newSort itself, a click on the column that is already first gets the opposite of
            ' this default rather than the opposite of the stored order.
            Dim newSort As New GridEXSortKey(e.Column)

            ' A failure while working out the order is only logged here, and the handler still
            ' goes on to clear keys, store criteria and refresh.
            Try
                'Sort only the current entity b/t dac and list alone
                If TypeOf e.Column.Tag Is CustomEntityFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, CustomEntityFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        If Me.EntitySortCriteria IsNot Nothing Then
                            ' Outside list view the stored criterion's order is flipped:
                            ' Ascending becomes Descending, and anything else becomes
                            ' Ascending. Only element 0 is compared. An empty collection
                            ' throws and is caught below.
                            If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Property.Name = CType(e.Column.Tag, CustomEntityFieldDescriptor).Name Then
                                If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If
                ElseIf TypeOf e.Column.Tag Is ActivityFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, ActivityFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        ' Activities keep their own sort in CurrentActivitySort, not in
                        ' EntitySortCriteria. The same holds for notes and histories further
                        ' down.
                        If Me.CurrentActivitySort IsNot Nothing Then
                            If CurrentActivitySort(0).Property.Name = CType(e.Column.Tag, ActivityFieldDescriptor).Name Then
                                If CurrentActivitySort(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If

                ElseIf TypeOf e.Column.Tag Is ContactFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, ContactFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        If Me.EntitySortCriteria IsNot Nothing Then
                            If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Property.Name = CType(e.Column.Tag, ContactFieldDescriptor).Name Then
                                If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If
                ElseIf TypeOf e.Column.Tag Is CompanyFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, CompanyFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        If Me.EntitySortCriteria IsNot Nothing Then
                            If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Property.Name = CType(e.Column.Tag, CompanyFieldDescriptor).Name Then
                                If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If
                ElseIf TypeOf e.Column.Tag Is GroupFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, GroupFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        If Me.EntitySortCriteria IsNot Nothing Then
                            If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Property.Name = CType(e.Column.Tag, GroupFieldDescriptor).Name Then
                                If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If

                ElseIf TypeOf e.Column.Tag Is OpportunityFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, OpportunityFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If
                    ElseIf Me.EntityViewMode = EntityViewMode.Plan Then
                        ' In Plan view the order flips from newSort's default, not from the
                        ' stored criterion's order.
                        If Me.EntitySortCriteria IsNot Nothing Then
                            'it wasn't a first pass, but we sorted already using the grid
                            If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Property.Name = CType(e.Column.Tag, OpportunityFieldDescriptor).Name Then
                                If newSort.SortOrder = SortOrder.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If
                    Else
                        ' This branch has no Nothing check on EntitySortCriteria. If it is
                        ' Nothing or empty, the exception is caught by the inner Try, and
                        ' newSort keeps its default order.
                        If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Property.Name = CType(e.Column.Tag, OpportunityFieldDescriptor).Name Then

                            If HostTableName = ACTTableName.Opportunities Then
                                If Me.HostApplication.ApplicationState.CurrentOpportunities.SortCriteria IsNot Nothing Then
                                    ' Only the first criterion in CurrentOpportunities.SortCriteria
                                    ' decides newSort; the loop ends after it.
                                    For Each item As Act.Shared.Collections.SortCriteria In Me.HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
                                        If item.Order = ComponentModel.ListSortDirection.Ascending Then
                                            newSort.SortOrder = SortOrder.Descending
                                        Else
                                            newSort.SortOrder = SortOrder.Ascending
                                        End If
                                        Exit For
                                    Next
                                End If
                            Else
                                'added 10/5/2015
                                If newSort.SortOrder = SortOrder.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If


                            End If
                        End If
                    End If
                ElseIf TypeOf e.Column.Tag Is MutableEntityFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, MutableEntityFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        ' Mutable entities flip from the stored criterion's order outside list
                        ' view, as contacts, companies and groups do.
                        If Me.EntitySortCriteria IsNot Nothing Then
                            If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Property.Name = CType(e.Column.Tag, MutableEntityFieldDescriptor).Name Then
                                If CType(Me.EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If
                ElseIf TypeOf e.Column.Tag Is NoteFieldDescriptor Then ''if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, NoteFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        If Me.CurrentNoteSort IsNot Nothing Then
                            If CurrentNoteSort(0).Property.Name = CType(e.Column.Tag, NoteFieldDescriptor).Name Then
                                If CurrentNoteSort(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If
                ElseIf TypeOf e.Column.Tag Is HistoryFieldDescriptor Then 'if we are cause the sort from the column
                    'e.Column.Tag is field descriptor, then we check the current sort column and if it matched, we reverse order.
                    'If its different, then we ascend
                    If Me.EntityViewMode = EntityViewMode.List Then

                        If Me.ListAloneSortCriteria IsNot Nothing Then
                            If ListAloneSortCriteria(0).Property.Name = CType(e.Column.Tag, HistoryFieldDescriptor).Name Then
                                If ListAloneSortCriteria(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    Else

                        If Me.CurrentHistorySort IsNot Nothing Then
                            If CurrentHistorySort(0).Property.Name = CType(e.Column.Tag, HistoryFieldDescriptor).Name Then
                                If CurrentHistorySort(0).Order = ComponentModel.ListSortDirection.Ascending Then
                                    newSort.SortOrder = SortOrder.Descending
                                Else
                                    newSort.SortOrder = SortOrder.Ascending
                                End If
                            End If
                        End If

                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "GridEX1_ColumnHeaderClick: VirtualMode")
            End Try

            ' newSort is never added to SortKeys. The new order reaches the data only through
            ' the criteria set below and through RefreshList.
            Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
            ' IIf returns Object and the result is converted late-bound. An order value of 1
            ' shows the ascending arrow, and every other value shows descending.
            newSort.Column.SortIndicator = IIf(newSort.SortOrder = 1, Janus.Windows.GridEX.SortIndicator.Ascending, Janus.Windows.GridEX.SortIndicator.Descending)

            If Me.EntityViewMode = EntityViewMode.List Then
                ' List view also records the sort in ListAloneSortCriteria. That is the field
                ' the list branches above compare against on the next click.
                Me.ListAloneSortCriteria = GetSortCriteriaFromGridEx(newSort)
            End If

            ' EntitySortCriteria is overwritten in every mode and for every record type, even
            ' those whose lookups read CurrentActivitySort, CurrentNoteSort or
            ' CurrentHistorySort.
            Me.EntitySortCriteria = GetSortCriteriaFromGridEx(newSort)

            'Do not clear other sorts if user holds the shift key down
            If Not My.Computer.Keyboard.ShiftKeyDown Then
                Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
            End If

            ' A group on the clicked column's DataMember has its own order flipped from its
            ' current value, independent of newSort. Only the first matching group changes.
            For Each gp As GridEXGroup In Me.usrGridExGeneric.GridEX.RootTable.Groups
                If e.Column.DataMember = gp.Column.DataMember Then
                    If gp.SortOrder = SortOrder.Ascending Then
                        gp.SortOrder = SortOrder.Descending
                    Else
                        gp.SortOrder = SortOrder.Ascending
                    End If
                    Exit For
                End If
            Next


            ' Refresh runs last so the reload sees the new criteria and group orders.
            Me.RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_ColumnHeaderClick")
        End Try
    End Sub

    Private Sub GridEX1_SortKeysChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

        Catch ex As Exception

        End Try
    End Sub

End Class
