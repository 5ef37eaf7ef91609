' Saves and restores the list-view grid's sort order in preferences, and builds the SQL WHERE text
' and entity checks used when that grid queries its data. Sort state is written to up to four
' "SortN.Column"/"SortN.Order" preference slots. Each slot's key starts with
' CurrentGridExLayoutFileNameListView, so each grid layout keeps its own sort. Loading matches
' those slots back to visible grid columns through each column's Tag and rebuilds SortCriteria
' objects. The WHERE builder merges three sources: filter panel conditions, a single-record
' condition and a per-table lookup condition.
Imports Gallanex.Common.Classes
Imports Act.Shared.Collections
Imports Act.Framework
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Janus.Windows
Imports Janus.Windows.GridEX

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Clears all four slots first, then fills them from the sort source in effect, so a shorter
    ''' sort list never leaves old slots behind. Returns False only when an exception was logged.
    ''' </summary>
    Private Function SaveSortCriteriaToPreference() As Boolean
        Try
            ' A slot with an empty column name is skipped by LoadSortCriteriaFromPreference, so
            ' clearing a slot here removes it from the restored sort.
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Column", String.Empty)
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Order", String.Empty)
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Column", String.Empty)
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Order", String.Empty)
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Column", String.Empty)
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Order", String.Empty)
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Column", String.Empty)
            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Order", String.Empty)

            ' EntitySortCriteria takes priority; CurrentHistorySort is used only when
            ' EntitySortCriteria is Nothing. Each slot is written only if the array reaches that
            ' index and the entry is not Nothing, and anything past the fourth entry is ignored.
            If EntitySortCriteria IsNot Nothing Then
                If EntitySortCriteria.length >= 1 Then
                    If EntitySortCriteria(0) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Column", CStr(EntitySortCriteria(0).Property.DisplayName))
                        ' CStr of a ListSortDirection gives its numeric text, "0" for Ascending
                        ' and "1" for Descending, which is what the load side tests for.
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Order", CStr(EntitySortCriteria(0).order))
                    End If
                End If
                If EntitySortCriteria.length >= 2 Then
                    If EntitySortCriteria(1) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Column", CStr(EntitySortCriteria(1).Property.DisplayName))
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Order", CStr(EntitySortCriteria(1).order))
                    End If
                End If
                If EntitySortCriteria.length >= 3 Then
                    If EntitySortCriteria(2) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Column", CStr(EntitySortCriteria(2).Property.DisplayName))
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Order", CStr(EntitySortCriteria(2).order))
                    End If
                End If
                If EntitySortCriteria.length >= 4 Then
                    If EntitySortCriteria(3) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Column", CStr(EntitySortCriteria(3).Property.DisplayName))
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Order", CStr(EntitySortCriteria(3).order))
                    End If
                End If
            ElseIf CurrentHistorySort IsNot Nothing Then
                ' Reached only when EntitySortCriteria is Nothing; same slot layout as above,
                ' filled from the current history sort.
                If Not CurrentHistorySort.Length < 1 Then
                    If CurrentHistorySort(0) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Column", CurrentHistorySort(0).Property.DisplayName)
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Order", CStr(CurrentHistorySort(0).Order))
                    End If
                End If
                If Not CurrentHistorySort.Length < 2 Then
                    If CurrentHistorySort(1) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Column", CurrentHistorySort(1).Property.DisplayName)
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Order", CStr(CurrentHistorySort(1).Order))
                    End If
                End If
                If Not CurrentHistorySort.Length < 3 Then
                    If CurrentHistorySort(2) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Column", CurrentHistorySort(2).Property.DisplayName)
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Order", CStr(CurrentHistorySort(2).Order))
                    End If
                End If
                If Not CurrentHistorySort.Length < 4 Then
                    If CurrentHistorySort(3) IsNot Nothing Then
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Column", CurrentHistorySort(3).Property.DisplayName)
                        PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Order", CStr(CurrentHistorySort(3).Order))
                    End If
                End If
            End If

            ' In ListAlone mode this runs after the branch above and overwrites slots from
            ' ListAloneSortCriteria. Only the slots it reaches are replaced, so with three entity
            ' criteria and one list-alone criterion, slot 1 comes from the list-alone sort and
            ' slots 2 and 3 keep the entity values.
            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ListAlone Then
                If ListAloneSortCriteria IsNot Nothing Then
                    If Not ListAloneSortCriteria.Length < 1 Then
                        If ListAloneSortCriteria(0) IsNot Nothing Then
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Column", ListAloneSortCriteria(0).Property.DisplayName)
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort1.Order", CStr(ListAloneSortCriteria(0).Order))
                        End If
                    End If
                    If Not ListAloneSortCriteria.Length < 2 Then
                        If ListAloneSortCriteria(1) IsNot Nothing Then
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Column", ListAloneSortCriteria(1).Property.DisplayName)
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort2.Order", CStr(ListAloneSortCriteria(1).Order))
                        End If
                    End If
                    If Not ListAloneSortCriteria.Length < 3 Then
                        If ListAloneSortCriteria(2) IsNot Nothing Then
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Column", ListAloneSortCriteria(2).Property.DisplayName)
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort3.Order", CStr(ListAloneSortCriteria(2).Order))
                        End If
                    End If
                    If Not ListAloneSortCriteria.Length < 4 Then
                        If ListAloneSortCriteria(3) IsNot Nothing Then
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Column", ListAloneSortCriteria(3).Property.DisplayName)
                            PreferencesEntity.SetValue(CurrentGridExLayoutFileNameListView & ".Sort4.Order", CStr(ListAloneSortCriteria(3).Order))
                        End If
                    End If
                End If
            End If

            ' True means every preference write finished without raising.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SetSortCriteriaToPreference")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the saved sort for the current layout and sets the matching grid columns' sort
    ''' arrows as a side effect. Returns Nothing when no slot resolves to a visible column, or when
    ''' an exception is logged; otherwise it returns an array in slot order with duplicate columns
    ''' removed.
    ''' </summary>
    Private Function LoadSortCriteriaFromPreference() As Act.Shared.Collections.SortCriteria()
        Try
            Dim SortList As New ArrayList
            Dim NewCriteria As Act.Shared.Collections.SortCriteria = Nothing

            For SortIndex As Integer = 1 To 4
                ' Slots run in order 1 to 4, so the first saved column becomes the primary sort
                ' key.
                If PreferencesEntity.GetValue(CurrentGridExLayoutFileNameListView & ".Sort" & SortIndex.ToString & ".Column") <> String.Empty Then
                    Dim ColumnName As String = PreferencesEntity.GetValue(CurrentGridExLayoutFileNameListView & ".Sort" & SortIndex.ToString & ".Column")

                    For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        ' Only visible columns that carry a Tag can match; hidden or untagged
                        ' columns are never restored as sort keys.
                        If mycolumn.Visible And mycolumn.Tag IsNot Nothing Then
                            Dim TagName As String = ""
                            ' The name compared with the saved value is the field Alias for
                            ' database field descriptors and the DisplayName for any other tag
                            ' object, which is read late-bound.
                            If TypeOf mycolumn.Tag Is Act.Framework.Database.FieldDescriptor Then TagName = CType(mycolumn.Tag, Act.Framework.Database.FieldDescriptor).Alias Else TagName = CStr(mycolumn.Tag.DisplayName)

                            If TagName = ColumnName Then
                                ' A stored "0" means ascending; any other stored text, including
                                ' an empty order, gives descending. For example, Column "Company"
                                ' with Order "1" yields a descending criterion on the visible
                                ' column whose tag name is "Company".
                                If PreferencesEntity.GetValue(CurrentGridExLayoutFileNameListView & ".Sort" & SortIndex.ToString & ".Order") = "0" Then
                                    NewCriteria = New Act.Shared.Collections.SortCriteria(CType(mycolumn.Tag, PropertyDescriptor), ListSortDirection.Ascending)
                                    ' Sets the grid's own sort arrow so the header matches the
                                    ' restored sort.
                                    mycolumn.SortIndicator = Janus.Windows.GridEX.SortIndicator.Ascending
                                Else
                                    NewCriteria = New Act.Shared.Collections.SortCriteria(CType(mycolumn.Tag, PropertyDescriptor), ListSortDirection.Descending)
                                    mycolumn.SortIndicator = Janus.Windows.GridEX.SortIndicator.Descending
                                End If
                                ' Only the first visible column with a matching name is used for
                                ' this slot.
                                Exit For
                            End If
                        End If
                    Next

                    ' Duplicates are detected by the property DisplayName. If the same column is
                    ' saved in two slots, only its first slot and direction are kept.
                    Dim AlreadyAdded As Boolean = False
                    For Each ExistingCriteria As Act.Shared.Collections.SortCriteria In SortList
                        If ExistingCriteria.Property.DisplayName = NewCriteria.Property.DisplayName Then AlreadyAdded = True
                    Next
                    If Not AlreadyAdded And NewCriteria IsNot Nothing Then SortList.Add(NewCriteria)
                End If
            Next

            ' Callers get Nothing rather than an empty array when nothing was restored.
            If SortList.Count = 0 Then Return Nothing

            Dim Result(SortList.Count - 1) As Act.Shared.Collections.SortCriteria
            ' Copies the ArrayList into a typed array of exactly Count elements.
            SortList.CopyTo(Result)
            Return Result
        Catch ex As Exception
            LogError.Write(ex, "GetSortCriteriaFromPreference")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The ListAlone value changes which criteria SaveSortCriteriaToPreference writes last.
    ''' </summary>
    Public Property EntityViewMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    Friend Property ComponentStyle() As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
        Get
            Return _ComponentStyle
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)
            _ComponentStyle = value
        End Set
    End Property

    ''' <summary>
    ''' True when the requested entity is the host table, or when any visible grid column's
    ''' DataMember starts with that entity's prefix. Keys other than the four handled here return
    ''' False. A handled key with no matching column also falls out of the If without a Return, so
    ''' the property yields the Boolean default, False.
    ''' </summary>
    Private ReadOnly Property SQLShowForEntity(ByVal key As Gallanex.Common.Classes.ACTData.ACTTableName) As Boolean
        Get

            If key = Classes.ACTData.ACTTableName.CONTACT Then
                If Me.HostTableName = Classes.ACTData.ACTTableName.CONTACT Then Return True
                For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If mycolumn.Visible Then
                        ' The trailing space in the prefix means a DataMember must begin with the
                        ' whole word followed by a space.
                        If mycolumn.DataMember.StartsWith("CONTACT ") Then Return True
                    End If
                Next
            ElseIf key = Classes.ACTData.ACTTableName.COMPANY Then
                If Me.HostTableName = Classes.ACTData.ACTTableName.COMPANY Then Return True
                For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If mycolumn.Visible Then
                        If mycolumn.DataMember.StartsWith("COMPANY ") Then Return True
                    End If
                Next
            ElseIf key = Classes.ACTData.ACTTableName.GROUPS Then
                If Me.HostTableName = Classes.ACTData.ACTTableName.GROUPS Then Return True
                For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If mycolumn.Visible Then
                        ' The GROUPS key is matched on columns prefixed "GROUP ", not "GROUPS ".
                        If mycolumn.DataMember.StartsWith("GROUP ") Then Return True
                    End If
                Next
            ElseIf key = Classes.ACTData.ACTTableName.OPPORTUNITY Then
                If Me.HostTableName = Classes.ACTData.ACTTableName.OPPORTUNITY Then Return True
                For Each mycolumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If mycolumn.Visible Then
                        If mycolumn.DataMember.StartsWith("OPPORTUNITY ") Then Return True
                    End If
                Next
            Else : Return False
            End If

        End Get

    End Property

    ''' <summary>
    ''' Combines the filter-panel conditions, the single-record condition passed in and, in ListView
    ''' tab mode, the host table's lookup condition. The result has no leading WHERE keyword. Any
    ''' exception is logged and yields an empty string.
    ''' </summary>
    Private ReadOnly Property SQLWhereStringfromUI(ByVal WhereStringForOneRecord As String) As String
        Get
            Try
                Dim WhereStringFromFilters As String
                WhereStringFromFilters = GetWhereStringfromFilterPanels()

                ' When both inputs are empty there is nothing to merge, and WhereStringFromFilters
                ' stays empty.
                If WhereStringFromFilters = String.Empty And WhereStringForOneRecord = String.Empty Then
                Else
                    If WhereStringFromFilters <> String.Empty And WhereStringForOneRecord = String.Empty Then
                        ' Replace removes every case-sensitive "WHERE " occurrence, not only the
                        ' leading one. For example, "WHERE A=1" becomes "A=1".
                        WhereStringFromFilters = WhereStringFromFilters.Replace("WHERE ", "")
                    ElseIf WhereStringFromFilters = String.Empty And WhereStringForOneRecord <> String.Empty Then
                        WhereStringFromFilters = WhereStringForOneRecord.Replace("WHERE ", "")
                    ElseIf WhereStringFromFilters <> String.Empty And WhereStringForOneRecord <> String.Empty Then
                        ' The filter and record conditions are joined with " AND ", unless the
                        ' record condition already begins with "AND " after trimming and
                        ' upper-casing. For example, filters "X=1" and record "Y=2" give "X=1 AND
                        ' Y=2".
                        WhereStringFromFilters = WhereStringFromFilters + IIf(WhereStringForOneRecord.ToUpper.Trim.StartsWith("AND "), "", " AND ") + WhereStringForOneRecord.Replace("WHERE ", "")
                    End If
                End If

                Dim LookupString As String = ""
                ' Lookup conditions are added only in ListView tab mode, and only for the four
                ' host tables listed; any other host leaves LookupString empty.
                If Me.EntityTabMode = Utilities.GallanexEnumorators.EntityTabMode.ListView Then
                    Select Case HostTableName
                        Case Classes.ACTData.ACTTableName.COMPANY
                            LookupString = Me.ConvertCompanyLookupToString()
                        Case Classes.ACTData.ACTTableName.CONTACT
                            LookupString = Me.ConvertContactLookupToString()
                        Case Classes.ACTData.ACTTableName.GROUPS
                            LookupString = Me.ConvertGroupLookupToString()
                        Case Classes.ACTData.ACTTableName.OPPORTUNITY
                            LookupString = Me.ConvertOpportunityLookupToString()
                    End Select
                End If

                If LookupString = String.Empty And WhereStringFromFilters = String.Empty Then
                    Return String.Empty
                ElseIf LookupString <> String.Empty And WhereStringFromFilters = String.Empty Then
                    Return LookupString
                ElseIf LookupString = String.Empty And WhereStringFromFilters <> String.Empty Then
                    Return WhereStringFromFilters
                ElseIf LookupString <> String.Empty And WhereStringFromFilters <> String.Empty Then
                    ' The lookup is wrapped in parentheses so that any OR inside it stays bound
                    ' together. For example, "X=1" with lookup "A OR B" gives "X=1 AND (A OR B)".
                    Return WhereStringFromFilters & " AND (" & LookupString & ")"
                Else : Return String.Empty
                End If
            Catch ex As Exception
                LogError.Write(ex, "SQLWhereStringfromUI")
                Return String.Empty
            End Try
        End Get

    End Property

    ''' <summary>
    ''' SortCriteria for all other tables except the history table. This function converts the sort criteria into sortstring
    ''' </summary>
    Private Function GetSortStringFromCriteria(ByVal CurrentHostTableName As Gallanex.Common.Classes.ACTData.ACTTableName) As String
        Try
            ' Delegates to the two-argument overload using CustomTableSortCriteria. The empty
            ' Catch swallows any exception, and the function then returns Nothing, the String
            ' default.
            Return GetSortStringFromCriteria(CustomTableSortCriteria, CurrentHostTableName)
        Catch : Finally : End Try

    End Function

End Class
