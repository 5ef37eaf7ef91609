' Turns this view's filtering UI into filter expressions. One routine walks the condition tree of
' the Janus filter editor and flattens it into an array of Act lookup criteria. It stores each
' joining operator on the criterion that comes before it. Two nearly identical routines read the
' visible cells of the grid's filter row, expand date keywords such as TODAY into short dates, and
' join one condition string per usable cell with AND. They differ only in the conversion helper
' that builds each fragment. Both filter-row routines detach the grid handlers, move to the filter
' row to read it, then restore or reset the current row before reattaching the handlers.
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports System.Collections.Generic
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Janus.Windows.Ribbon
Imports Act.Framework.SharedConstants
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.FilterEditor
Imports System.Data.SqlClient
Imports Act.Framework.Actions
Imports DevExpress.Utils.Serialization
Imports Janus.Windows.UI
Imports Act.Framework.VirtualEntities
Imports DevExpress.Utils.Html
Imports Act.Launcher

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " private functions "


    ''' <summary>
    ''' Gets criteria from filter editor control 1
    ''' </summary>
    ''' <returns>Filter criteria in Act format</returns>
    ''' <remarks></remarks>
    Private Function ConvertFilterToLookupBAD() As Act.Framework.Lookups.Criteria()

        ' Builds a flat criteria list from the editor's root condition and its direct
        ' subconditions. On any exception it logs the error and falls off the end, so the caller
        ' receives Nothing rather than an empty array.
        Try
            Dim list As New List(Of Criteria)
            Dim condition As GridEXFilterCondition

            ' With no filter condition, or a root condition without a column, the list stays empty
            ' and an empty array is returned.
            If Not FilterEditorJanus.FilterCondition Is Nothing Then
                ' The DirectCast throws if the editor holds another condition type, and the Catch
                ' below absorbs that exception.
                condition = DirectCast(FilterEditorJanus.FilterCondition, GridEXFilterCondition)
                If Not condition.Column Is Nothing Then
                    AddCriteriaToArray(list, condition.Column.Tag, condition.ConditionOperator, condition.Value1, condition.Value2)
                    ' Only the root's direct subconditions are visited, so any conditions nested
                    ' inside a column-less group are never turned into criteria.
                    For Each subcondition As GridEXFilterCondition In FilterEditorJanus.FilterCondition.Conditions
                        ' Beware of non-column conditions (or-clauses)
                        If Not subcondition.Column Is Nothing Then
                            ' The operator that joins a subcondition to the one before it is
                            ' written onto the last criterion already in the list. For example, A
                            ' then (And) B then (Or) C yields A.And, B.Or, C.None. UserDefined
                            ' leaves the previous operator unchanged.
                            Select Case subcondition.LogicalOperator
                                Case Janus.Windows.GridEX.LogicalOperator.And
                                    list(list.Count - 1).LogicalOperator = Act.Framework.Lookups.LogicalOperator.And
                                Case Janus.Windows.GridEX.LogicalOperator.None
                                    ' This can't happen
                                Case Janus.Windows.GridEX.LogicalOperator.Or
                                    list(list.Count - 1).LogicalOperator = Act.Framework.Lookups.LogicalOperator.Or
                                Case Janus.Windows.GridEX.LogicalOperator.UserDefined

                            End Select
                            AddCriteriaToArray(list, subcondition.Column.Tag, subcondition.ConditionOperator, subcondition.Value1, subcondition.Value2)

                        End If


                    Next

                End If
            End If
            Dim filterLookup As Criteria()
            filterLookup = list.ToArray
            ' The final criterion has nothing after it, so its operator is forced to None whatever
            ' the loop left there.
            If filterLookup.Length > 0 Then
                filterLookup(filterLookup.Length - 1).LogicalOperator = Act.Framework.Lookups.LogicalOperator.None
            End If

            Return filterLookup

        Catch ex As Exception
            LogError.Write(ex, "GetFilterEditor1Criteria")
        End Try


    End Function

    ''' <summary>
    ''' Reads the filter row into one AND-joined filter string. Every usable cell goes through
    ''' ConvertFilterConditionToString with True, whatever its data member prefix. The gridex
    ''' argument is not read; the method always works on usrGridExGeneric.
    ''' </summary>
    Private Function ConvertFilterRowToString(ByVal gridex As GridEX) As String
        Try
            ' Handlers stay detached until AddGridEXHandlers, which runs on both the success path
            ' and the Catch path.
            RemoveGridEXHandlers()
            'store the current row and firstrow as we will want to re-apply after the filter is applied
            Dim r As Integer = Me.usrGridExGeneric.GridEX.Row
            Dim fr As Integer = Me.usrGridExGeneric.GridEX.FirstRow
            Dim filterstring As String = String.Empty
            Me.usrGridExGeneric.GridEX.UpdateData() 'commit any pending edits
            ' The values are read with GetValue while the filter row is current, so that row must
            ' be selected before the loop starts.
            Me.usrGridExGeneric.GridEX.Row = -2 'select the filterrow ( update data might have change the row)

            Dim d As Date

            For Each c As GridEXCell In Me.usrGridExGeneric.GridEX.FilterRow.Cells
                If c.Column.Visible Then
                    Dim vv As Object = Me.usrGridExGeneric.GridEX.GetValue(c.Column)
                    ' Each value read is written back into its filter cell before it is normalised
                    ' below.
                    c.Value = vv
                    ' A DBNull cell is treated as an empty string, so a blank cell only counts
                    ' when its column uses one of the four emptiness or null operators tested
                    ' next.
                    If Not vv Is System.DBNull.Value Then
                    Else
                        vv = String.Empty
                    End If
                    ' A cell contributes when it has text, or when its comparison operator needs
                    ' no value at all: IsEmpty, IsNull, IsNotEmpty or IsNotNull.
                    If Not String.IsNullOrEmpty(vv) Or c.Column.FilterRowComparison = ConditionOperator.IsEmpty Or c.Column.FilterRowComparison = ConditionOperator.IsNull Or c.Column.FilterRowComparison = ConditionOperator.IsNotEmpty Or c.Column.FilterRowComparison = ConditionOperator.IsNotNull Then

                        Dim cf As GridEXFilterCondition = New GridEXFilterCondition

                        'Check for special operator dates
                        If vv IsNot Nothing Then

                            ' The keywords are matched without regard to case, and each becomes a
                            ' short date string in the current culture. For example, "yesterday"
                            ' typed on the 10th becomes the 9th's date.
                            Select Case vv.ToString.ToUpper

                                Case "TODAY"
                                    d = Now
                                    d = d.Date
                                    vv = d.ToShortDateString
                                Case "YESTERDAY"
                                    d = Now
                                    d = d.Date
                                    d = d.AddDays(-1)
                                    vv = d.ToShortDateString
                                Case "TOMORROW"
                                    d = Now
                                    d = d.Date
                                    d = d.AddDays(1)
                                    vv = d.ToShortDateString
                                ' PAST and FUTURE both resolve to today's date, the same value
                                ' that TODAY gives.
                                Case "PAST"
                                    d = Now
                                    d = d.Date
                                    vv = d.ToShortDateString
                                Case "FUTURE"
                                    d = Now
                                    d = d.Date
                                    vv = d.ToShortDateString

                            End Select

                            cf = New GridEXFilterCondition(c.Column, c.Column.FilterRowComparison, vv, CType(100, ValueEnum))

                            ' Every prefix branch makes the same call, so the joined text does not
                            ' depend on the data member prefix. The first fragment gets no leading
                            ' " AND "; each later fragment is preceded by one.
                            If c.Column.DataMember.StartsWith("CONTACT ") Then
                                filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToString(cf, True)
                            ElseIf c.Column.DataMember.StartsWith("COMPANY ") Then
                                filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToString(cf, True)
                            ElseIf c.Column.DataMember.StartsWith("GROUP ") Then
                                filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToString(cf, True)
                            ElseIf c.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                                filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToString(cf, True)
                            ElseIf c.Column.DataMember.StartsWith(EntityDisplayName.ToUpper & " ") Then
                                filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToString(cf, True)

                            Else
                                filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToString(cf, True)
                            End If

                        End If


                    End If
                End If

            Next

            ' The saved row is restored only if it is still a data row index below the new row
            ' count. For example, with r = 5 and only 3 rows after filtering, the method falls
            ' through to the reset below.
            If Me.usrGridExGeneric.GridEX.RowCount > r And r > -1 And Me.usrGridExGeneric.GridEX.RowCount > 0 Then
                'Reset the Row
                Me.usrGridExGeneric.GridEX.FirstRow = fr
                Me.usrGridExGeneric.GridEX.Row = r
            Else
                ' A saved row of -2 means the user started on the filter row. In both filter modes
                ' the same move off that line is made.
                If r = -2 Then 'force a move off the filter line
                    If Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                        Me.usrGridExGeneric.GridEX.Row = -3
                    Else
                        Me.usrGridExGeneric.GridEX.Row = -3
                    End If
                Else
                    'move to the first row, as no other row selections will work
                    If Me.usrGridExGeneric.GridEX.RowCount <> 0 Then
                        Me.usrGridExGeneric.GridEX.FirstRow = 0
                        Me.usrGridExGeneric.GridEX.Row = 0
                        Me.usrGridExGeneric.GridEX.EnsureVisible(0)
                    End If
                End If
            End If
            AddGridEXHandlers()

            Return filterstring

        Catch ex As Exception
            ' On failure the handlers are re-attached, and the function returns Nothing.
            LogError.Write(ex, "ConvertFilterRowToString")
            AddGridEXHandlers()
        End Try

    End Function


    ''' <summary>
    ''' Same flow as ConvertFilterRowToString. The difference is that each fragment comes from
    ''' ConvertFilterConditionToStringDataSet, which receives the data member prefix that matched,
    ''' or an empty string when none matched.
    ''' </summary>
    Private Function ConvertFilterRowToStringDataSet(ByVal gridex As GridEX) As String
        Try
            RemoveGridEXHandlers()
            'store the current row and firstrow as we will want to re-apply after the filter is applied
            Dim r As Integer = Me.usrGridExGeneric.GridEX.Row
            Dim fr As Integer = Me.usrGridExGeneric.GridEX.FirstRow
            Dim filterstring As String = String.Empty
            Me.usrGridExGeneric.GridEX.UpdateData() 'commit any pending edits
            Me.usrGridExGeneric.GridEX.Row = -2 'select the filterrow ( update data might have change the row)

            Dim d As Date

            For Each c As GridEXCell In Me.usrGridExGeneric.GridEX.FilterRow.Cells
                If c.Column.Visible Then
                    Dim vv As Object = Me.usrGridExGeneric.GridEX.GetValue(c.Column)
                    c.Value = vv

                    ' As in the other routine, DBNull becomes an empty string, and so a blank cell
                    ' counts only for the four no-value operators.
                    If Not vv Is System.DBNull.Value Then
                    Else
                        vv = String.Empty
                    End If

                    If Not String.IsNullOrEmpty(vv) Or c.Column.FilterRowComparison = ConditionOperator.IsEmpty Or c.Column.FilterRowComparison = ConditionOperator.IsNull Or c.Column.FilterRowComparison = ConditionOperator.IsNotEmpty Or c.Column.FilterRowComparison = ConditionOperator.IsNotNull Then

                        Dim cf As GridEXFilterCondition = New GridEXFilterCondition

                        'Check for special operator dates
                        If Not String.IsNullOrEmpty(vv) Then

                            Select Case vv.ToString.ToUpper

                                Case "TODAY"
                                    d = Now
                                    d = d.Date
                                    vv = d.ToShortDateString
                                Case "YESTERDAY"
                                    d = Now
                                    d = d.Date
                                    d = d.AddDays(-1)
                                    vv = d.ToShortDateString
                                Case "TOMORROW"
                                    d = Now
                                    d = d.Date
                                    d = d.AddDays(1)
                                    vv = d.ToShortDateString
                                Case "PAST"
                                    d = Now
                                    d = d.Date
                                    vv = d.ToShortDateString
                                Case "FUTURE"
                                    d = Now
                                    d = d.Date
                                    vv = d.ToShortDateString

                            End Select

                        End If
                        ' Unlike the other routine, the condition is built for every cell that
                        ' passed the operator test, including one whose value is empty or Nothing
                        ' under IsNull, IsEmpty and the like.
                        cf = New GridEXFilterCondition(c.Column, c.Column.FilterRowComparison, vv, CType(100, ValueEnum))

                        ' The checks run in order and the first matching prefix wins. The entity
                        ' name prefix is only tried after CONTACT, COMPANY, GROUP and OPPORTUNITY,
                        ' and the empty prefix is passed when none of them match.
                        If c.Column.DataMember.StartsWith("CONTACT ") Then
                            filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToStringDataSet(cf, True, "CONTACT ")
                        ElseIf c.Column.DataMember.StartsWith("COMPANY ") Then
                            filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToStringDataSet(cf, True, "COMPANY ")
                        ElseIf c.Column.DataMember.StartsWith("GROUP ") Then
                            filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToStringDataSet(cf, True, "GROUP ")
                        ElseIf c.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                            filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToStringDataSet(cf, True, "OPPORTUNITY ")
                        ElseIf c.Column.DataMember.StartsWith(EntityDisplayName.ToUpper & " ") Then
                            filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToStringDataSet(cf, True, EntityDisplayName.ToUpper & " ")

                        Else

                            filterstring = filterstring + IIf(filterstring = String.Empty, "", " AND ") + ConvertFilterConditionToStringDataSet(cf, True, "")

                        End If


                    End If
                End If

            Next

            ' Row restoration follows the same rules as in ConvertFilterRowToString: the saved row
            ' is kept if still valid, the grid moves off the filter line if it started there, and
            ' otherwise the first row is selected.
            If Me.usrGridExGeneric.GridEX.RowCount > r And r > -1 And Me.usrGridExGeneric.GridEX.RowCount > 0 Then
                'Reset the Row
                Me.usrGridExGeneric.GridEX.FirstRow = fr
                Me.usrGridExGeneric.GridEX.Row = r
            Else
                If r = -2 Then 'force a move off the filter line
                    If Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                        Me.usrGridExGeneric.GridEX.Row = -3
                    Else
                        Me.usrGridExGeneric.GridEX.Row = -3
                    End If
                Else
                    'move to the first row, as no other row selections will work
                    If Me.usrGridExGeneric.GridEX.RowCount <> 0 Then
                        Me.usrGridExGeneric.GridEX.FirstRow = 0
                        Me.usrGridExGeneric.GridEX.Row = 0
                        Me.usrGridExGeneric.GridEX.EnsureVisible(0)
                    End If
                End If
            End If

            ' Handlers are reattached before the string is returned; on an exception the Catch
            ' reattaches them instead and the function returns Nothing.
            AddGridEXHandlers()

            Return filterstring

        Catch ex As Exception
            ' On failure the handlers are re-attached, and the function returns Nothing.
            LogError.Write(ex, "ConvertFilterRowToStringDataSet")
            AddGridEXHandlers()
        End Try

    End Function


#End Region


End Class
