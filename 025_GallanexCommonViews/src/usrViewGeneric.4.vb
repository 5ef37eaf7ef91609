' Turns the state of the on-screen grid, the filter panels and the optional chart and pivot
' controls into SQL fragments: SELECT column lists, WHERE clauses and ORDER BY clauses. It also
' restores saved grid sort order from the preferences store. Every builder reads the same grid
' root table, whose column DataMember values carry a table prefix followed by a space (for example
' "CONTACT Name"), and the builders filter columns on that prefix. The view mode and tab mode
' properties form part of the preference keys, so they must be set before SQLSelectDistinct is
' read.
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " declaration "

#Region " Fields/Properties - EXTERNAL "
    'component

#End Region

#Region " Fields/Properties - TO BE DECLARED BY USERS - INTERNAL "

#End Region

#Region "Sort Related functions"

    ''' <summary>
    ''' Rebuilds sort criteria from up to four preference slots keyed "&lt;layout
    ''' file&gt;.SortN.Column" and ".Order". Each matched grid column also gets its SortIndicator
    ''' set, so the grid header shows the restored order. Example: Sort1.Column = "City" with Order
    ''' "1" yields one Descending criterion for the column captioned City. Returns Nothing, not an
    ''' empty array, when no slot matches or an error occurs.
    ''' </summary>
    Private Function LoadSortCriteriaFromPreference() As SortCriteria()
        Try
            Dim colSortCriteria As New ArrayList
            Dim newSortCriteria As SortCriteria = Nothing

            For I As Integer = 1 To 4
                ' Slots are checked independently, so an empty slot 2 does not stop slot 3 from
                ' being read.
                If Not Me.PreferencesEntity.GetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort" & I.ToString & ".Column") = String.Empty Then
                    Dim stFieldName As String = Me.PreferencesEntity.GetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort" & I.ToString & ".Column")

                    For Each objColumn As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                        ' Columns are matched on their visible Caption, not on DataMember, and the
                        ' first caption match wins because of the Exit For.
                        If objColumn.Caption = stFieldName Then
                            ' Only the exact string "0" means ascending; any other stored value,
                            ' including an empty one, gives descending.
                            If Me.PreferencesEntity.GetValue(Me.CurrentGridExLayoutFileNameListView & ".Sort" & I.ToString & ".Order") = "0" Then
                                'Ascending
                                newSortCriteria = New SortCriteria(objColumn.Tag, ComponentModel.ListSortDirection.Ascending)
                                objColumn.SortIndicator = Janus.Windows.GridEX.SortIndicator.Ascending
                            Else
                                'Descending
                                newSortCriteria = New SortCriteria(objColumn.Tag, ComponentModel.ListSortDirection.Descending)
                                objColumn.SortIndicator = Janus.Windows.GridEX.SortIndicator.Descending
                            End If
                            Exit For
                        End If
                    Next

                    'check to see if new SortCriteria has any duplicates in the list
                    If newSortCriteria Is Nothing Then Continue For
                    Dim blnDuplicate As Boolean = False
                    ' Duplicates are compared by the property's DisplayName, so the lower-numbered
                    ' slot keeps its direction and a later slot for the same field is dropped.
                    For Each objCriteria As Global.Act.Shared.Collections.SortCriteria In colSortCriteria
                        If objCriteria.Property.DisplayName = newSortCriteria.Property.DisplayName Then
                            blnDuplicate = True
                        End If
                    Next
                    If blnDuplicate = False Then colSortCriteria.Add(newSortCriteria)

                End If
            Next

            If colSortCriteria.Count = 0 Then
                Return Nothing
            Else
                ' A VB array declared with upper bound Count - 1 holds exactly Count items, so
                ' CopyTo fills it with no spare slot.
                Dim SortCriteriaItems(colSortCriteria.Count - 1) As SortCriteria
                colSortCriteria.CopyTo(SortCriteriaItems)
                Return SortCriteriaItems
            End If
        Catch ex As Exception
            Dim stError As String = ""
            ' After logging, control falls through to the final Return Nothing, so callers see the
            ' same result as "no saved sort".
            LogError.Write(ex, "GetSortCriteriaFromPreference")
        End Try
        Return Nothing
    End Function

#End Region

#Region "ShowOneRowPerRecord Functions"

    ''' <summary>
    ''' The view mode's enum name is the first part of the OneRowPerRecord preference key, and
    ''' ListView mode also makes SQLWhereStringfromUI ignore the filter panels.
    ''' </summary>
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    ''' <summary>
    ''' The tab mode's enum name is the second part of the OneRowPerRecord preference key read by
    ''' SQLSelectDistinct.
    ''' </summary>
    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    Friend Property ComponentStyle() As GallanexEnumorators.ComponentStyle
        Get
            Return _ComponentStyle
        End Get
        Set(ByVal value As GallanexEnumorators.ComponentStyle)
            _ComponentStyle = value
        End Set
    End Property

    ''' <summary>
    ''' For GridView, ListView and TimelineView this reads
    ''' "&lt;ViewMode&gt;.&lt;TabMode&gt;.Show.OneRowPerRecord" and is True only for the exact,
    ''' case-sensitive text "TRUE". Any other view mode always returns True.
    ''' </summary>
    Private ReadOnly Property SQLSelectDistinct() As Boolean
        Get
            If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.GridView Then
                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.OneRowPerRecord") = "TRUE" Then
                    Return True
                Else
                    Return False
                End If
            ElseIf Me.EntityViewMode = GallanexEnumorators.EntityViewMode.ListView Then
                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.OneRowPerRecord") = "TRUE" Then
                    Return True
                Else
                    Return False
                End If
            ElseIf Me.EntityViewMode = GallanexEnumorators.EntityViewMode.TimelineView Then
                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.OneRowPerRecord") = "TRUE" Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' True when the host table is the requested entity, or when any visible column's DataMember
    ''' starts with that entity's upper-case prefix and a space. A recognised key with no such
    ''' column falls out of the If and returns the default False, as an unrecognised key does.
    ''' </summary>
    Private ReadOnly Property SQLShowForEntity(ByVal key As String) As Boolean
        Get
            If key.ToUpper = ACTTableName.ACTContact Then
                If Me.HostTableName = ACTTableName.ACTContact Then Return True

                ' Hidden columns are skipped, so a column the user has hidden does not pull its
                ' entity into the query.
                For Each objColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If objColumn.Visible = True Then
                        If objColumn.DataMember.StartsWith("CONTACT ") Then
                            Return True
                        End If
                    End If
                Next
            ElseIf key.ToUpper = ACTTableName.ACTCompany Then
                If Me.HostTableName = ACTTableName.ACTCompany Then Return True

                For Each objColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If objColumn.Visible = True Then
                        If objColumn.DataMember.StartsWith("COMPANY ") Then
                            Return True
                        End If
                    End If
                Next
            ElseIf key.ToUpper = ACTTableName.ACTGroup Then
                If Me.HostTableName = ACTTableName.ACTGroup Then Return True

                For Each objColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If objColumn.Visible = True Then
                        If objColumn.DataMember.StartsWith("GROUP ") Then
                            Return True
                        End If
                    End If
                Next
            ElseIf key.ToUpper = ACTTableName.ACTOpportunity Then
                If Me.HostTableName = ACTTableName.ACTOpportunity Then Return True

                For Each objColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If objColumn.Visible = True Then
                        If objColumn.DataMember.StartsWith("OPPORTUNITY ") Then
                            Return True
                        End If
                    End If
                Next
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Joins the filter-panel clause, which is skipped in ListView, with the single-record clause.
    ''' Example: "a=1" and "id=5" give "WHERE a=1 AND id=5". With both parts empty the result is an
    ''' empty string, so a caller can append it unconditionally. An error also yields an empty
    ''' string.
    ''' </summary>
    Private ReadOnly Property SQLWhereStringfromUI(ByVal WhereStringForOneRecord As String) As String
        Get
            Try
                Dim WhereFilterGroup As String = String.Empty

                If Not Me.EntityViewMode = GallanexEnumorators.EntityViewMode.ListView Then
                    WhereFilterGroup = Me.GetWhereStringfromFilterPanels
                End If

                If WhereFilterGroup = String.Empty And WhereStringForOneRecord = String.Empty Then
                    Return String.Empty
                ElseIf Not WhereFilterGroup = String.Empty And WhereStringForOneRecord = String.Empty Then
                    Return "WHERE " & WhereFilterGroup
                ElseIf WhereFilterGroup = String.Empty And Not WhereStringForOneRecord = String.Empty Then
                    Return "WHERE " & WhereStringForOneRecord
                ElseIf Not WhereFilterGroup = String.Empty And Not WhereStringForOneRecord = String.Empty Then
                    Return "WHERE " & WhereFilterGroup & " AND " & WhereStringForOneRecord
                End If
            Catch ex As Exception
                LogError.Write(ex, "SQLWhereStringfromUI")
            End Try
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Builds ORDER BY from the grid's sort keys, taking only visible columns whose DataMember
    ''' starts with the entity name and a space (case-insensitive). Example: ascending "CONTACT
    ''' Name" then descending "CONTACT City" gives "ORDER BY  [CONTACT Name]  ASC ,  [CONTACT City]
    ''' DESC ".
    ''' </summary>
    Private Function GetSortStringFromGridEx() As String
        Try
            Dim strSortString As String = String.Empty

            ' When SortKeys is Nothing, the empty string built so far is returned through the
            ' final IIf.
            If Not Me.usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing Then
                If Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then
                    Return strSortString
                End If

                For Each objSortKey As GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                    ' A sort key from any other table makes the whole result empty, rather than a
                    ' partial ORDER BY.
                    If objSortKey.Column.DataMember.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                        If objSortKey.Column.Visible Then
                            Dim objDataMember As String = objSortKey.Column.DataMember
                            ' The three Contacts list columns are sorted through the single
                            ' "CONTACT CONTACT" alias, which GetSelectStringfromGridEx also tests
                            ' for.
                            If objDataMember = "CONTACT Contacts - All" _
                                Or objDataMember = "CONTACT Contacts - No Users" _
                                Or objDataMember = "CONTACT Contacts - User Only" Then
                                objDataMember = "CONTACT CONTACT"
                            End If
                            strSortString = IIf(Not strSortString = String.Empty, strSortString + ",  [" & objDataMember & "] " & IIf(objSortKey.SortOrder = SortOrder.Ascending, " ASC ", " DESC "), " [" & objDataMember & "] " & IIf(objSortKey.SortOrder = SortOrder.Ascending, " ASC ", " DESC "))
                        End If
                    Else
                        Return String.Empty
                    End If
                Next
            End If

            Return IIf(strSortString = String.Empty, String.Empty, "ORDER BY " & strSortString)
        Catch ex As Exception
            LogError.Write(ex, "SQLSortStringfromGridEx")
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' The counterpart for a parent table. It keeps only sort keys whose column belongs neither to
    ''' EntityName nor to the CONTACT, COMPANY, GROUP or OPPORTUNITY prefixes, and returns empty as
    ''' soon as any key does. These prefix tests are case-sensitive, unlike those in
    ''' GetSortStringFromGridEx.
    ''' </summary>
    Private ReadOnly Property SQLSortStringfromGridExforParent(ByVal EntityName As String) As String
        Get
            Try
                Dim strSortString As String = String.Empty

                If Not Me.usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing Then
                    If Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then
                        Return strSortString
                    End If

                    For Each objSortKey As GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                        If Not objSortKey.Column.DataMember.StartsWith(EntityName & " ") _
                            And Not objSortKey.Column.DataMember.StartsWith("CONTACT ") _
                            And Not objSortKey.Column.DataMember.StartsWith("COMPANY ") _
                            And Not objSortKey.Column.DataMember.StartsWith("GROUP ") _
                            And Not objSortKey.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                            If objSortKey.Column.Visible Then
                                Dim objDataMember As String = objSortKey.Column.DataMember
                                strSortString = IIf(Not strSortString = String.Empty, strSortString + ",  [" & objDataMember & "] " & IIf(objSortKey.SortOrder = SortOrder.Ascending, " ASC ", " DESC "), " [" & objDataMember & "] " & IIf(objSortKey.SortOrder = SortOrder.Ascending, " ASC ", " DESC "))
                            End If
                        Else
                            Return String.Empty
                        End If
                    Next
                End If

                Return IIf(strSortString = String.Empty, String.Empty, "ORDER BY " & strSortString)
            Catch ex As Exception
                LogError.Write(ex, "SQLSortStringfromGridEx")
            End Try

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the prefix, meaning the text before the first space, of the first visible column
    ''' that belongs to none of TableName, CONTACT, COMPANY, GROUP, OPPORTUNITY, NOTE or HISTORY.
    ''' Example: "SALES Amount" gives "SALES". Returns an empty string when no such column exists.
    ''' </summary>
    Private ReadOnly Property ParentTableFieldVisible(ByVal TableName As String) As String
        Get
            Try
                Dim strString As String = String.Empty

                For Each objColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If objColumn.Visible = True Then
                        If Not objColumn.DataMember.StartsWith(TableName & " ") _
                            And Not objColumn.DataMember.StartsWith("CONTACT ") _
                            And Not objColumn.DataMember.StartsWith("COMPANY ") _
                            And Not objColumn.DataMember.StartsWith("GROUP ") _
                            And Not objColumn.DataMember.StartsWith("OPPORTUNITY ") _
                            And Not objColumn.DataMember.StartsWith("NOTE ") _
                            And Not objColumn.DataMember.StartsWith("HISTORY ") Then
                            ' A DataMember with no space makes IndexOf return -1, and Substring
                            ' then throws. The exception is logged and the result becomes an empty
                            ' string.
                            Return objColumn.DataMember.Substring(0, objColumn.DataMember.ToString.IndexOf(" "))
                        End If
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "isParentTableFieldVisible")
            End Try
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Tests with a case-sensitive prefix match on EntityName plus a space. Only visible columns
    ''' count.
    ''' </summary>
    Private ReadOnly Property isACTTableFieldVisible(ByVal EntityName As String) As Boolean
        Get
            Try
                For Each objColumn As Global.Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If objColumn.Visible = True Then
                        If objColumn.DataMember.StartsWith(EntityName & " ") Then
                            Return True
                        End If
                    End If
                Next
                Return False
            Catch ex As Exception
                LogError.Write(ex, "isACTTableFieldVisible")
            End Try
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Builds a comma-separated list of "expression AS [DataMember]" entries from the visible
    ''' chart's series, then the visible pivot's fields, then the grid's visible tagged columns.
    ''' Duplicates are suppressed by a case-insensitive Contains check on the text gathered so far.
    ''' </summary>
    Private ReadOnly Property GetSelectStringfromGridEx(ByVal TableName As String) As String
        Get
            ' Upper-casing here matches the upper-cased DataMember test below, so the table prefix
            ' is matched regardless of case.
            TableName = TableName.ToUpper
            Dim strString As String = String.Empty
            Try
                ''add user made join columns
                If Me.usrChartGeneric IsNot Nothing AndAlso Me.usrChartGeneric.Visible Then
                    For Each objSerie As Global.DevExpress.XtraCharts.Series In Me.usrChartGeneric.ChartControl1.Series
                        If Not objSerie.ArgumentDataMember = String.Empty Then
                            ' Chart and pivot members are converted with an Undefined host table
                            ' and no column tag. An empty conversion means the member cannot be
                            ' mapped, and it is skipped.
                            Dim ConvertedMember As String = SQL.ConvertDataMemberForOLEDB2(ACTTableName.Undefined, EntityName, objSerie.ArgumentDataMember, Nothing, False, Me.EntityManager)
                            Dim strArgumentDataMember As String = ConvertedMember & " AS [" & objSerie.ArgumentDataMember & "]"
                            If ConvertedMember <> String.Empty Then
                                If Not strString.ToUpper.Contains(strArgumentDataMember.ToUpper) Then
                                    ' Chart and pivot entries are always preceded by a comma, even
                                    ' when nothing has been added yet. Grid entries add ", " only
                                    ' after existing text.
                                    strString = strString & "," & strArgumentDataMember
                                End If
                            End If
                        End If
                        ' Each value data member of a series is added separately, after that
                        ' series' argument member.
                        For Each objValueDataMember As String In CType(objSerie, Global.DevExpress.XtraCharts.SeriesBase).ValueDataMembers
                            If Not objValueDataMember = String.Empty Then
                                Dim ConvertedMember As String = SQL.ConvertDataMemberForOLEDB2(ACTTableName.Undefined, EntityName, objValueDataMember, Nothing, False, Me.EntityManager)
                                Dim stValueDataMember As String = ConvertedMember & " AS [" & objValueDataMember & "]"
                                If ConvertedMember <> String.Empty Then
                                    If Not strString.ToUpper.Contains(stValueDataMember.ToUpper) Then
                                        strString = strString & "," & stValueDataMember
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
                ''add user made join columns
                If Me.usrPivotGeneric IsNot Nothing AndAlso Me.usrPivotGeneric.Visible Then
                    For Each objValue As Global.DevExpress.XtraPivotGrid.PivotGridField In Me.usrPivotGeneric.PivotGridControl1.Fields
                        If Not objValue.FieldName = String.Empty Then
                            Dim ConvertedMember As String = SQL.ConvertDataMemberForOLEDB2(ACTTableName.Undefined, EntityName, objValue.FieldName, Nothing, False, Me.EntityManager)
                            Dim stValueDataMember As String = ConvertedMember & " AS [" & objValue.FieldName & "]"
                            If ConvertedMember <> String.Empty Then
                                If Not strString.ToUpper.Contains(stValueDataMember.ToUpper) Then
                                    strString = strString & "," & stValueDataMember
                                End If
                            End If
                        End If
                    Next
                End If
                ''add gridex generated dynamic columns
                For I As Integer = 0 To Me.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                    ' Columns are read by display position, so the SELECT order follows the column
                    ' order the user sees in the grid.
                    Dim objColumn As GridEXColumn = Me.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(I)
                    ' Columns without a Tag are skipped because the Tag is passed to the converter
                    ' for grid columns.
                    If objColumn.Visible AndAlso Not objColumn.Tag Is Nothing Then
                        If objColumn.DataMember.ToUpper.StartsWith(TableName & " ") Then
                            Dim stTemp As String = SQL.ConvertDataMemberForOLEDB2(Me.HostTableName, EntityName, objColumn.DataMember, objColumn.Tag, False, Me.EntityManager)
                            If Not stTemp = String.Empty Then
                                Dim stSelectCol As String = stTemp & " AS [" & objColumn.DataMember & "]"
                                ' For the three Contacts list columns, the duplicate test looks
                                ' for the fixed "[CONTACT].[CONTACT] AS [CONTACT CONTACT]" text.
                                ' The entry appended is still the converted expression under the
                                ' column's own DataMember.
                                If objColumn.DataMember = "CONTACT Contacts - All" _
                                Or objColumn.DataMember = "CONTACT Contacts - No Users" _
                                Or objColumn.DataMember = "CONTACT Contacts - User Only" Then
                                    stSelectCol = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                End If
                                If Not strString.ToUpper.Contains(stSelectCol.ToUpper) Then strString = strString & IIf(strString = String.Empty, "", ", ") & stTemp & " AS [" & objColumn.DataMember & "]"
                            End If
                        End If
                    End If
                Next
                Return strString
            Catch ex As Exception
                LogError.Write(ex, "GetSelectStringfromGridEx:TableName")
            End Try
            ' If an exception occurs part-way through, the entries gathered before it are still
            ' returned.
            Return strString
        End Get
    End Property

    ''' <summary>
    ''' Shares one builder with GetGroupByStringfromGridEx. The two differ only in the Boolean
    ''' passed: False here, True there.
    ''' </summary>
    Private ReadOnly Property GetSelectStringfromGridEx(ByVal CurrentHostTableName As ACTTableName, ByVal JoinTableName As String) As String
        Get
            Return Me.GetSelectGroupbyStringfromGridEx(CurrentHostTableName, JoinTableName, False)
        End Get
    End Property

    Private ReadOnly Property GetGroupByStringfromGridEx(ByVal CurrentHostTableName As ACTTableName, ByVal JoinTableName As String) As String
        Get
            Return Me.GetSelectGroupbyStringfromGridEx(CurrentHostTableName, JoinTableName, True)
        End Get
    End Property

#End Region

#End Region

End Class
