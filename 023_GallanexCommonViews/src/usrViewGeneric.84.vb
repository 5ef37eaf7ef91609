' Turns the filter conditions of a Janus GridEX grid into SQL WHERE text and into lists of lookup
' criteria, and also handles the grid's font and row-height buttons, stores the preview panel
' width, and lists grouped and visible columns for reports. ConvertFilterConditionToString works
' on one condition, then calls itself for each child condition and joins the results with each
' child's AND/OR operator. Every handler here works on the same usrGridExGeneric.GridEX control.
' Preference keys start with "EntityViewMode.EntityTabMode", so settings are kept apart for each
' view and tab mode. Any exception is logged through LogError.Write and turned into an empty or
' default result rather than passed to the caller.
#Region "  Imports  "

Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Lookups
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports Act.Framework
Imports System.Linq
Imports Gallanex.UI
Imports Gallanex.Common.UI

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Turns one Janus filter condition and its children into SQL WHERE text. It returns an
    ''' empty string for a null condition, a condition with no field, a missing required value
    ''' with no child conditions, or any error, which is logged.
    ''' </summary>
    Private Function ConvertFilterConditionToString(ByVal FilterCondition As Janus.Data.IJanusCondition, ByVal ConvertDataMember As Boolean) As String

        Try

            ' Collects this condition's own comparison first; child conditions are added to it
            ' under ConvertChildren.
            Dim strWhere As String = ""

            ' Holds one child's converted text at a time, wrapped in parentheses when that child
            ' has children of its own.
            Dim strGroups As String = ""
            If FilterCondition Is Nothing Then Return String.Empty
            If FilterCondition.Field Is Nothing Then Return ""


            Dim strValue1 As String = ""
            Dim strValue2 As String = ""

            If Not FilterCondition.Value1 Is Nothing Then
                If TypeOf FilterCondition.Value1 Is DateTime Then
                    ' Dates are written as yyyy-MM-dd, so the SQL compares a date literal with no
                    ' time part.
                    strValue1 = CDate(FilterCondition.Value1).ToString("yyyy-MM-dd")
                Else
                    strValue1 = FilterCondition.Value1.ToString
                End If
            End If
            If Not FilterCondition.Value2 Is Nothing Then
                If TypeOf FilterCondition.Value2 Is DateTime Then
                    ' Value2 is moved one day later so it can act as an exclusive upper bound. A
                    ' Value2 of day D is written as D+1, so every time on day D still falls below
                    ' it.
                    strValue2 = CDate(FilterCondition.Value2).AddDays(1).ToString("yyyy-MM-dd")
                Else
                    strValue2 = FilterCondition.Value2.ToString
                End If
            End If

            ' Every operator except the four null/empty checks needs a value. If that value is
            ' empty, the field comparison is skipped and only the children are converted, so a
            ' filter row cell left blank adds nothing.
            If Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull _
                    And Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty _
                    And Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull _
                    And Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then

                If strValue1 = String.Empty Then

                    GoTo ConvertChildren

                End If

            End If

            ' Builds "[prefix].[DataMember]", where the prefix is the DataMember up to its first
            ' space, so "Contact Name" becomes "[Contact].[Contact Name]". A DataMember with no
            ' space makes Substring throw; that is logged and the method returns an empty string.
            Dim strWhereField As String = "[" & FilterCondition.Field.DataMember.Substring(0, FilterCondition.Field.DataMember.IndexOf(" ")) & "].[" & FilterCondition.Field.DataMember & "]"
            If ConvertDataMember Then
                ' When asked to, the bracketed name is replaced by the expression that
                ' SQL.ConvertDataMemberForOLEDB2 builds from the host table, entity name and
                ' entity manager.
                strWhereField = Gallanex.Common.Data.SQL.ConvertDataMemberForOLEDB2(HostTableName, Me.EntityName, FilterCondition.Field.DataMember, Act.Framework.Database.FieldDataType.String, False, Me.EntityManager, False)
            End If
            ' ================================================
            ' Check if Grid Column Format String is "d" (Date Format)
            ' If The Format String is "d", convert the whole parameter as Date
            ' ================================================
            If (CType(FilterCondition, GridEXFilterCondition).Column.FormatString = "d") Then

                ' Wraps the field so that stored time parts are ignored, for example
                ' "CAST([Contact].[Created] AS DATE)". The CType above throws, and so returns an
                ' empty string, if the condition is not a GridEXFilterCondition.
                strWhereField = "CAST(" & strWhereField & " AS DATE)"

            End If
            strWhere &= strWhereField

            ' Date fields get their own operator mapping. Text-style operators such as BeginsWith,
            ' EndsWith and Contains fall back to plain equality on the date string.
            If FilterCondition.Field.DataTypeCode = TypeCode.DateTime Then

                Dim Condition As Long = 0

                If Not FilterCondition.Value1 Is Nothing AndAlso Not FilterCondition.Value1.ToString = "" Then


                End If

                If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith _
                Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith _
                Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains _
                   Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal _
                   Then

                    strWhere &= "= '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains _
                       Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then

                    strWhere &= "<> '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then

                    strWhere &= "> '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then

                    strWhere &= ">= '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then

                    strWhere &= "< '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                    If TypeOf FilterCondition.Value1 Is DateTime Then
                        ' For a DateTime value, "less than or equal" compares against the next
                        ' day, so rows on the chosen day itself are included even when they carry
                        ' a time.
                        strValue1 = CDate(FilterCondition.Value1).AddDays(1).ToString("yyyy-MM-dd")
                    End If
                    strWhere &= "<= '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then

                    ' The upper bound is exclusive, but it already carries the extra day added
                    ' when Value2 was formatted, so both end dates are included.
                    strWhere &= ">= '" & strValue1.Replace("'", "''") & "' AND " & strWhereField & "< '" & strValue2.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then

                    ' Replaces strWhere rather than appending to it, so the OR pair is grouped.
                    ' Because strValue2 is already one day later, rows from Value1 through the
                    ' whole of the Value2 day are left out.
                    strWhere = "(" & strWhere & "< '" & strValue1.Replace("'", "''") & "' OR  " & strWhereField & " >= '" & strValue2.Replace("'", "''") & "')"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then

                    strWhere &= " Is Null "

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then

                    strWhere &= " Is not Null "

                End If

            Else

                ' Non-date fields. Boolean fields turn most operators into equality, and Decimal
                ' fields are converted to text before a LIKE.
                If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then


                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Boolean
                            strWhere &= " = '" & strValue1.Replace("'", "''") & "'"

                        Case TypeCode.Decimal

                            ' Overwrites strWhere rather than appending, because the field must
                            ' sit inside the convert() call. At this point strWhere holds only the
                            ' field name, so nothing is lost.
                            strWhere = " convert(" & strWhereField & ", 'System.String') like '" & strValue1.Replace("'", "''") & "%'"
                        Case Else
                            strWhere &= " like '" & strValue1.Replace("'", "''") & "%'"

                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then


                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Boolean
                            strWhere &= " = '" & strValue1.Replace("'", "''") & "'"
                        Case TypeCode.Decimal

                            strWhere = " convert(" & strWhereField & ", 'System.String') like '%" & strValue1.Replace("'", "''") & "'"
                        Case Else
                            strWhere &= " like '%" & strValue1.Replace("'", "''") & "'"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then


                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Boolean
                            strWhere &= " = '" & strValue1.Replace("'", "''") & "'"
                        Case TypeCode.Decimal

                            strWhere = " convert(" & strWhereField & ", 'System.String') like '%" & strValue1.Replace("'", "''") & "%'"
                        Case Else

                            strWhere &= " like '%" & strValue1.Replace("'", "''") & "%'"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then

                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Boolean
                            strWhere &= " <> '" & strValue1.Replace("'", "''") & "'"
                        Case TypeCode.Decimal

                            strWhere = " convert(" & strWhereField & ", 'System.String') not like '%" & strValue1.Replace("'", "''") & "%'"
                        Case Else
                            strWhere &= " not like '%" & strValue1.Replace("'", "''") & "%'"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then

                    strWhere &= "='" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then

                    strWhere &= "<> '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then

                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Boolean
                            strWhere &= " = '" & strValue1.Replace("'", "''") & "'"
                        Case Else
                            strWhere &= " > '" & strValue1.Replace("'", "''") & "'"

                    End Select
                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then

                    strWhere &= " >= '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then

                    strWhere &= " < '" & strValue1.Replace("'", "''") & "'"

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then

                    ' Non-date comparisons use quoted literals for every type, including numbers.
                    strWhere &= " <= '" & strValue1.Replace("'", "''") & "'"
                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then

                    ' Decimal fields count zero or less as "empty". Other types treat NULL and ''
                    ' alike through isnull(field,''), for example " isnull([T].[F],'')=''".
                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Decimal
                            strWhere &= " <= '0'"

                        Case Else
                            strWhere = " isnull(" & strWhereField & ",'')=''"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then

                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Decimal
                            strWhere &= " > '0'"

                        Case Else
                            strWhere = " isnull(" & strWhereField & ",'')<>''"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then

                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Decimal
                            strWhere &= " > '0'"

                        Case Else
                            strWhere = " isnull(" & strWhereField & ",'')<>''"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then

                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Boolean
                            strWhere &= " = '" & strValue1.Replace("'", "''") & "'"
                        Case Else
                            ' For non-date fields, both ends of Between are inclusive. A value of
                            ' 1 to 5 gives ">= '1' AND [T].[F] <= '5'".
                            strWhere &= " >= '" & strValue1.Replace("'", "''") & "' AND  " & strWhereField & " <= '" & strValue2.Replace("'", "''") & "'"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then

                    Select Case FilterCondition.Field.DataTypeCode
                        Case TypeCode.Boolean
                            strWhere &= " = '" & strValue1.Replace("'", "''") & "'"
                        Case Else
                            strWhere = "(" & strWhere & " < '" & strValue1.Replace("'", "''") & "' OR  " & strWhereField & " > '" & strValue2.Replace("'", "''") & "')"
                    End Select

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.In Then

                    ' Value1 holds the selected items. strWhere is reset and its field name kept,
                    ' so each item becomes its own comparison; items A and B give " ( [T].[F] =
                    ' 'A' OR [T].[F] = 'B' ) ".
                    Dim strTempWhere As String = strWhere
                    strWhere = String.Empty

                    If Not FilterCondition.Value1 Is Nothing Then
                        For Each Item In CType(FilterCondition.Value1, IEnumerable)
                            strWhere &= IIf(strWhere = String.Empty, "", " OR ") + strTempWhere + " = '" + Item.ToString.Replace("'", "''") + "'"
                        Next
                    End If

                    ' If nothing is selected, return all rows.
                    If strWhere IsNot String.Empty Then strWhere = " ( " & strWhere & " ) "

                ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIn Then

                    ' The reverse of In: each item adds a "<>" test joined by AND, so a row must
                    ' differ from every selected item.
                    Dim strTempWhere As String = strWhere
                    strWhere = String.Empty

                    If Not FilterCondition.Value1 Is Nothing Then
                        For Each Item In CType(FilterCondition.Value1, IEnumerable)
                            strWhere &= IIf(strWhere = String.Empty, "", " AND ") & strTempWhere & " <> '" & Item.ToString.Replace("'", "''") & "'"
                        Next
                    End If

                    ' If nothing is selected, return all rows.
                    If strWhere IsNot String.Empty Then strWhere = " ( " & strWhere & " ) "

                End If

            End If

ConvertChildren:
            ' Children are converted in order. The parent's own comparison, if any, comes first
            ' and each child's text follows.
            If FilterCondition.Conditions.Count > 0 Then

                For Each SubFilterCondition As Janus.Data.IJanusCondition In FilterCondition.Conditions

                    ' A child with no logical operator is set to And on the condition object
                    ' itself, so the change stays after this call.
                    If SubFilterCondition.LogicalOperator = Janus.Data.LogicalOperator.None Then SubFilterCondition.LogicalOperator = Janus.Data.LogicalOperator.And

                    If SubFilterCondition.Conditions.Count > 0 Then

                        strGroups = "("

                    Else

                        strGroups = ""

                    End If

                    ' The recursive result is already wrapped in parentheses when it is not empty,
                    ' so a child with children ends up doubly wrapped.
                    strGroups &= ConvertFilterConditionToString(SubFilterCondition, ConvertDataMember)

                    If SubFilterCondition.Conditions.Count > 0 Then strGroups &= ")"

                    If Not strGroups = "" Then
                        ' The operator is added only between two non-empty parts. Empty children
                        ' leave no dangling AND/OR, and a parent with no value starts straight
                        ' with its first child.
                        If strWhere <> "" Then

                            strWhere &= " " & SubFilterCondition.LogicalOperator.ToString.ToUpper & " "

                        End If

                        strWhere &= strGroups

                    End If

                Next

            End If

            ' An empty result stays empty so callers can tell that no filter applies. Otherwise
            ' the whole result is wrapped, for example "([T].[F]='x' AND ([T].[G]='y'))".
            If strWhere = String.Empty Then Return strWhere Else Return "(" & strWhere & ")"

        Catch ex As Exception
            LogError.Write(ex, "ConvertFilterToString")

        End Try

        Return String.Empty

    End Function


    ''' <summary>
    ''' Builds lookup Criteria from a filter condition instead of SQL text, taking the field and
    ''' comparison from the GridEX column's Tag and FilterRowComparison. It returns an empty list
    ''' for a null condition, a condition with no field, or a missing required value, and returns
    ''' Nothing if any error is logged.
    ''' </summary>
    Private Function ConvertFilterConditionToLookup(ByVal FilterCondition As Janus.Data.IJanusCondition) As List(Of Criteria)

        Try


            Dim aryCriterias As New List(Of Criteria)

            Dim strValue1 As String = ""
            Dim strValue2 As String = ""

            If FilterCondition Is Nothing Then Return aryCriterias
            If FilterCondition.Field Is Nothing Then Return aryCriterias

            If Not FilterCondition.Value1 Is Nothing Then
                If TypeOf FilterCondition.Value1 Is DateTime Then
                    strValue1 = CDate(FilterCondition.Value1).ToString("yyyy-MM-dd")
                Else
                    strValue1 = FilterCondition.Value1.ToString
                End If
            End If
            If Not FilterCondition.Value2 Is Nothing Then
                If TypeOf FilterCondition.Value2 Is DateTime Then
                    ' Unlike the SQL conversion, Value2 is not moved one day later here, so the
                    ' date range reaches the lookup exactly as entered.
                    strValue2 = CDate(FilterCondition.Value2).ToString("yyyy-MM-dd")
                Else
                    strValue2 = FilterCondition.Value2.ToString
                End If
            End If

            If Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull _
                And Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty _
                And Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull _
                And Not FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then

                If strValue1 = String.Empty Then

                    Return aryCriterias

                End If

            End If

            ' Opening and closing parenthesis counts are passed to AddCriteriaToArray for each
            ' criterion added.
            Dim intParenthesesLeft As Integer = 0
            Dim intParenthesesRight As Integer = 0

            If FilterCondition.Conditions.Count > 0 Then
                ' A condition with children first adds a criterion that opens one parenthesis, so
                ' the entries added for the children fall inside a group.
                AddCriteriaToArray(aryCriterias, CType(FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag, CType(FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).FilterRowComparison, strValue1, strValue2, 1, 0)

                For Each SubFilterCondition As Janus.Data.IJanusCondition In FilterCondition.Conditions

                    If SubFilterCondition.LogicalOperator = Janus.Data.LogicalOperator.None Then SubFilterCondition.LogicalOperator = Janus.Data.LogicalOperator.And

                    If SubFilterCondition.Conditions.Count > 0 Then

                        intParenthesesLeft = 1

                    End If

                    AddCriteriaToArray(aryCriterias, CType(FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag, CType(FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).FilterRowComparison, strValue1, strValue2, intParenthesesLeft, 0)

                    If SubFilterCondition.Conditions.Count > 0 Then aryCriterias(0).RightParentheses = 1

                Next
            Else
                AddCriteriaToArray(aryCriterias, CType(FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).Tag, CType(FilterCondition.Field, Janus.Windows.GridEX.GridEXColumn).FilterRowComparison, strValue1, strValue2, 0, 0)
            End If

            Return aryCriterias

        Catch ex As Exception
            LogError.Write(ex, "ConvertFilterConditionToLookup")

        End Try

        Return Nothing

    End Function


    Private Sub uiBtnFontLarger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFontLarger.Click

        DecreseGridFont()

    End Sub


    Private Sub uiBtnFontSmaller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFontSmaller.Click

        IncreaseGridFont()

    End Sub


    Private Sub uiBtnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFont.Click

        Try

            Dim objColorDlg As New System.Windows.Forms.FontDialog

            ' The dialog starts from the current row font, so cancelling it leaves the grid
            ' unchanged.
            objColorDlg.Font = usrGridExGeneric.GridEX.RowFormatStyle.Font


            If objColorDlg.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The chosen font goes to the grid, its rows and its headers together, so they
                ' stay the same size.
                usrGridExGeneric.GridEX.Font = objColorDlg.Font

                usrGridExGeneric.GridEX.RowFormatStyle.Font = objColorDlg.Font
                usrGridExGeneric.GridEX.HeaderFormatStyle.Font = objColorDlg.Font

            End If

        Catch ex As Exception

            LogError.Write(ex, "uiBtnFont_Click")

        End Try

    End Sub


    Private Sub uiBtnFontTaller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFontTaller.Click

        Try

            ' Resizing is refused when the preference
            ' "<ViewMode>.<TabMode>.GridExFont.AllowResizing" is "FALSE". Exit Try skips the
            ' change without any error.
            If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & EntityTabMode.ToString + ".GridExFont.AllowResizing") = "FALSE" Then Exit Try

            ' A height of -1 means no fixed height, so it is first set to 22 to give the step a
            ' base; the first click then gives 25.
            If usrGridExGeneric.GridEX.RootTable.RowHeight = -1 Then usrGridExGeneric.GridEX.RootTable.RowHeight = 22

            usrGridExGeneric.GridEX.RootTable.RowHeight = usrGridExGeneric.GridEX.RootTable.RowHeight + 3

        Catch ex As Exception

            LogError.Write(ex, "uiBtnFontTaller_Click")

        End Try

    End Sub


    Private Sub uiBtnFontShorter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFontShorter.Click

        Try

            If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & EntityTabMode.ToString + ".GridExFont.AllowResizing") = "FALSE" Then Exit Try

            If usrGridExGeneric.GridEX.RootTable.RowHeight = -1 Then usrGridExGeneric.GridEX.RootTable.RowHeight = 22

            ' Each click takes 3 away from the height, from 22 down to 19 when starting from -1.
            ' No lower bound is checked here.
            usrGridExGeneric.GridEX.RootTable.RowHeight = usrGridExGeneric.GridEX.RootTable.RowHeight - 3

        Catch ex As Exception

            LogError.Write(ex, "uiBtnFontShorter_Click")

        End Try

    End Sub


    Private Sub uiPanelPreviewContainer_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiPanelPreviewContainer.Resize

        Try
            ' Saves the width on every resize under a key that includes the entity display name,
            ' so each entity's preview panel remembers its own width. Nothing is saved while
            ' Preferences is Nothing.
            If Preferences IsNot Nothing Then
                Preferences.SetValue(Me.EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".PreviewPanelTab.Width", uiPanelPreviewContainer.Width.ToString)

            End If

        Catch ex As Exception

            LogError.Write(ex, "uiPanelPreviewContainer_Resize")
            LogError.Write(ex, "uiPanelPreviewContainer_Resize")

        End Try

    End Sub


    Private Function ReportGroupFields() As String

        Try

            Dim strGroupFields As String = String.Empty

            ' Walks the grid's groups in order, so the list follows the grouping sequence. A grid
            ' with no groups returns an empty string.
            For Each grItem As GridEXGroup In usrGridExGeneric.GridEX.RootTable.Groups

                ' Adds a comma only after the first item, so two groups give "A,B" with no leading
                ' comma.
                strGroupFields &= IIf(strGroupFields = String.Empty, "", ",") & grItem.Column.DataMember.ToString

            Next

            Return strGroupFields

        Catch ex As Exception

            LogError.Write(ex, "ReportGroupFields")


        End Try

        Return String.Empty

    End Function


    Private Function ReportSelectedFields() As String

        Try

            Dim strVisibleFields As String = String.Empty

            Dim grExportColumn As GridEXColumn
            ' GetColumnInPosition goes by display position rather than collection order, so the
            ' list follows the on-screen column order as the user arranged it.
            For i As Integer = 0 To usrGridExGeneric.GridEX.RootTable.Columns.Count - 1

                grExportColumn = usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(i)

                ' Hidden columns are left out, so the report holds only what the grid shows, for
                ' example "Name,City".
                If grExportColumn.Visible Then

                    strVisibleFields &= IIf(strVisibleFields = String.Empty, "", ",") & grExportColumn.DataMember.ToString

                End If

            Next

            Return strVisibleFields

        Catch ex As Exception

            LogError.Write(ex, "ReportSelectedFields")


        End Try

        Return String.Empty

    End Function


End Class
