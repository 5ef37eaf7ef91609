' Turns grid sort settings into a SQL ORDER BY clause. Two overloads share the same logic: one
' reads the sort keys from a GridEX root table, the other from an ArrayList of sort-key objects.
' Only the first four keys are used, and keys whose column has an empty DataMember are skipped.
' Each column name is wrapped in square brackets, the ascending or descending direction is
' appended, and any exception is logged rather than rethrown.
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dialogs

Imports Act.Framework.Reflection
Imports System.Net.Mail
Imports Janus.Windows
Imports System.Drawing.Printing

Imports Gallanex.Common.Utilities

Partial Public Class GridExFunctions

    ''' <summary>
    ''' Reads mGrid.RootTable.SortKeys in order. If RootTable is Nothing or it has no sort keys, the
    ''' result is an empty string. Any keys after the fourth are ignored.
    ''' </summary>
    Public Shared Function OLDGetSQLSortString(ByVal mGrid As Janus.Windows.GridEX.GridEX) As String
        Try
            Dim Sort As String = String.Empty

            If (Not mGrid.RootTable Is Nothing) Then
                If (mGrid.RootTable.SortKeys.Count = 0) Then Return Sort

                'Apply primary sorting, if relevant
                If mGrid.RootTable.SortKeys.Count >= 1 Then
                    If mGrid.RootTable.SortKeys(0).Column.DataMember <> String.Empty Then
                        ' Any "]" in the column name is doubled so the bracketed identifier stays
                        ' intact; for example, DataMember "a]b" becomes "[a]]b]".
                        Sort += "[" + Replace(mGrid.RootTable.SortKeys(0).Column.DataMember, "]", "]]") + "]" + _
                                IIf(mGrid.RootTable.SortKeys(0).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
                'Apply sub-sorting, if relevant
                If mGrid.RootTable.SortKeys.Count >= 2 Then
                    If mGrid.RootTable.SortKeys(1).Column.DataMember <> String.Empty Then
                        ' A comma is added only if an earlier key already produced text, so a
                        ' skipped first key never leaves a leading comma.
                        Sort += IIf(Sort = String.Empty, "", ",") + "[" + Replace(mGrid.RootTable.SortKeys(1).Column.DataMember, "]", "]]") + "]" + _
                                IIf(mGrid.RootTable.SortKeys(1).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
                If mGrid.RootTable.SortKeys.Count >= 3 Then
                    If mGrid.RootTable.SortKeys(2).Column.DataMember <> String.Empty Then
                        Sort += IIf(Sort = String.Empty, "", ",") + "[" + Replace(mGrid.RootTable.SortKeys(2).Column.DataMember, "]", "]]") + "]" + _
                                IIf(mGrid.RootTable.SortKeys(2).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
                If mGrid.RootTable.SortKeys.Count >= 4 Then
                    If mGrid.RootTable.SortKeys(3).Column.DataMember <> String.Empty Then
                        Sort += IIf(Sort = String.Empty, "", ",") + "[" + Replace(mGrid.RootTable.SortKeys(3).Column.DataMember, "]", "]]") + "]" + _
                                IIf(mGrid.RootTable.SortKeys(3).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
            End If

            ' For keys Name ascending and Qty descending, this returns "ORDER BY [Name] ASC ,[Qty]
            ' DESC ", including the trailing space.
            Return IIf(Sort = String.Empty, String.Empty, "ORDER BY " + Sort)

        Catch ex As Exception
            ' The error is logged under the name "GetSQLSortString", and the function then returns
            ' Nothing because no value was assigned.
            LogError.Write(ex, "GetSQLSortString")
        End Try
    End Function

    ''' <summary>
    ''' Builds the same clause from a list instead of a grid. A Nothing or empty list gives an empty
    ''' string.
    ''' </summary>
    Public Shared Function OLDGetSQLSortString(ByVal SortKeysList As ArrayList) As String
        Try
            Dim Sort As String = String.Empty

            If (Not SortKeysList Is Nothing) Then
                If (SortKeysList.Count = 0) Then Return Sort

                'Apply primary sorting, if relevant
                If SortKeysList.Count >= 1 Then
                    ' List items are late-bound, so each item must expose Column.DataMember and
                    ' SortOrder the way GridEX sort keys do, or the call fails at run time and
                    ' ends up in the Catch.
                    If SortKeysList(0).Column.DataMember <> String.Empty Then
                        Sort += "[" + Replace(SortKeysList(0).Column.DataMember, "]", "]]") + "]" + _
                                IIf(SortKeysList(0).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
                'Apply sub-sorting, if relevant
                If SortKeysList.Count >= 2 Then
                    If SortKeysList(1).Column.DataMember <> String.Empty Then
                        Sort += IIf(Sort = String.Empty, "", ",") + "[" + Replace(SortKeysList(1).Column.DataMember, "]", "]]") + "]" + _
                                IIf(SortKeysList(1).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
                If SortKeysList.Count >= 3 Then
                    If SortKeysList(2).Column.DataMember <> String.Empty Then
                        Sort += IIf(Sort = String.Empty, "", ",") + "[" + Replace(SortKeysList(2).Column.DataMember, "]", "]]") + "]" + _
                                IIf(SortKeysList(2).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
                If SortKeysList.Count >= 4 Then
                    If SortKeysList(3).Column.DataMember <> String.Empty Then
                        Sort += IIf(Sort = String.Empty, "", ",") + "[" + Replace(SortKeysList(3).Column.DataMember, "]", "]]") + "]" + _
                                IIf(SortKeysList(3).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC ")
                    End If
                End If
            End If

            ' Returns the same format as the grid overload: either an empty string or "ORDER BY "
            ' followed by the comma-joined keys.
            Return IIf(Sort = String.Empty, String.Empty, "ORDER BY " + Sort)

        Catch ex As Exception
            ' As with the grid overload, the failure is logged, and the caller receives Nothing
            ' instead of a string.
            LogError.Write(ex, "GetSQLSortString")
        End Try

    End Function

End Class
