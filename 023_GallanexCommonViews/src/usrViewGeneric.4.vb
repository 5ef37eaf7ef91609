' Translates the grid's current column sort keys into an array of SortCriteria, each holding a
' column's PropertyDescriptor and sort direction. The root table's sort keys are read, filtered by
' host table and entity name, and converted in grid order. The result is Nothing when no key
' survives the filter or when an error occurs.
Imports System.Windows.Forms
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Shared.Collections
Imports System.ComponentModel


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Sort Criteria"
    Private Function GetSortCriteriaFromGridEx() As SortCriteria()
        Try
            If usrGridExGeneric.GridEX.RootTable.SortKeys IsNot Nothing Then
                Dim arraySize As Integer = 0
                ' Keys are counted by enumeration to size the result, one slot per sort key before
                ' any filtering.
                For Each sortKey As Janus.Windows.GridEX.GridEXSortKey In usrGridExGeneric.GridEX.RootTable.SortKeys
                    arraySize += 1
                Next
                If arraySize = 0 Then
                    Return Nothing
                Else
                    Dim retval(arraySize - 1) As SortCriteria
                    If usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then
                        Return Nothing
                    Else
                        Dim position As Integer = 0
                        Dim Sort As SortCriteria
                        For Each sortKey As Janus.Windows.GridEX.GridEXSortKey In usrGridExGeneric.GridEX.RootTable.SortKeys
                            ' For the ProductLineLanguage host table, every key whose column has a
                            ' Tag is kept, with no check on the data member.
                            If Me.HostTableName = Classes.ACTData.ACTTableName.ProductLineLanguage Then
                                ' Column.Tag must hold a PropertyDescriptor, since DirectCast
                                ' throws for any other type and the Catch below then logs it.
                                If sortKey.Column.Tag IsNot Nothing Then
                                    If sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                                        Sort = New SortCriteria(DirectCast(sortKey.Column.Tag, PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending)
                                    Else
                                        Sort = New SortCriteria(DirectCast(sortKey.Column.Tag, PropertyDescriptor), System.ComponentModel.ListSortDirection.Descending)
                                    End If
                                    retval(position) = Sort
                                    position += 1
                                End If
                            Else
                                ' Otherwise a key is kept only when its column's DataMember begins
                                ' with the entity name plus a space, compared case-insensitively;
                                ' with entity "Order", "ORDER Date" is kept but "OrderDate" is
                                ' not.
                                If sortKey.Column.DataMember.ToUpper.StartsWith(EntityName.ToUpper & " ") Then
                                    If sortKey.Column.Tag IsNot Nothing Then
                                        If sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                                            Sort = New SortCriteria(DirectCast(sortKey.Column.Tag, PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending)
                                        Else
                                            Sort = New SortCriteria(DirectCast(sortKey.Column.Tag, PropertyDescriptor), System.ComponentModel.ListSortDirection.Descending)
                                        End If
                                        retval(position) = Sort
                                        position += 1
                                    End If
                                End If
                            End If
                        Next
                        ' Kept keys fill slots from index 0, so slots from position onward stay
                        ' Nothing; an empty first slot means no key was kept.
                        If retval IsNot Nothing Then
                            If retval(0) Is Nothing Then retval = Nothing
                        End If
                        Return retval
                    End If
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' After logging, control falls through to the final Return Nothing.
            Utilities.LogError.Write(ex, "SortCriteriaACT")
        End Try
        Return Nothing
    End Function
#End Region

End Class
