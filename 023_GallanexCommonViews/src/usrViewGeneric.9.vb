' Turns the view's stored sort criteria into an ORDER BY clause for the grid's data. Each
' criterion is matched to a bracketed column name built from an entity prefix and the field's
' alias or mapped name, such as "[CONTACT City] ASC ", and the fragments are joined with commas.
' The method reads shared control state as well as its arguments: EntityViewMode,
' CustomTableSortCriteria, ListAloneSortCriteria, EntityName, HostTableName and the columns
' currently loaded in usrGridExGeneric. When no criteria are stored it hands off to
' GetOrderStringFromACT. The grid columns must already be loaded and visible for the stored
' criteria to produce any output.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI
Imports Gallanex.Common.Toolkit.ACT
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Mail.Library
Imports Gallanex.UI.Designer.Library
Imports Gallanex.Common.Ribbon.Library
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Microsoft.VisualBasic.CompilerServices
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Linq
Imports Act.Shared
Imports Janus
Imports Janus.Data

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Methods - Private"

#Region "Methods - Private - User Controls"

#Region "Methods - Private - User Controls - Mailable"

#Region "Methods - Private - User Controls - Horizontal (Code)"

#Region "Methods - Private - User Controls - Horizontal - Sort Criteria"

    ''' <summary>
    ''' Returns "ORDER BY  " plus the joined fragments, or String.Empty when no criterion produces a
    ''' fragment. If an exception reaches the handler it returns Nothing, because the Catch block
    ''' logs and falls out without a Return. The criteria walked come from CustomTableSortCriteria,
    ''' and CurrentHostTableName is used only for the default order.
    ''' </summary>
    Private Function GetSortStringFromCriteria(ByVal SortCriteriaList As Act.Shared.Collections.SortCriteria(), ByVal CurrentHostTableName As ACTData.ACTTableName) As String
        Try
            ' Accumulates fragments. Each append adds ", " first only when something is already
            ' here, so the first fragment has no leading separator.
            Dim strString As String = ""

            ' The default sort order for the entity when no criteria is passed in
            If Me.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ListAlone OrElse CustomTableSortCriteria Is Nothing Then
                ' In ListAlone mode the stored criteria are replaced by ListAloneSortCriteria, and
                ' the replacement stays in the field after this call returns.
                If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ListAlone Then CustomTableSortCriteria = ListAloneSortCriteria
                ' Still Nothing here means no stored criteria and no ListAlone criteria either.
                If CustomTableSortCriteria Is Nothing Then
                    ' With no criteria at all, the default ordering comes from
                    ' GetOrderStringFromACT for the host table passed in.
                    Return Me.GetOrderStringFromACT(CurrentHostTableName)
                End If
            End If

            If Not CustomTableSortCriteria Is Nothing Then
                ' Each criterion yields at most one fragment, and the criteria keep their order,
                ' so the first one becomes the primary sort key.
                For Each SortCriteria As SortCriteria In CustomTableSortCriteria
                    ' The TypeOf tests run in order and the first match wins, so a descriptor that
                    ' passes an earlier test never reaches a later branch. Reordering the branches
                    ' changes which prefix and name are written.
                    If TypeOf SortCriteria.Property Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Then
                        ' A fragment is written only when at least one visible column carries a
                        ' descriptor of the same kind in its Tag. The scan stops at the first such
                        ' column, and if none is visible the criterion is skipped silently.
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is CustomEntityFieldDescriptor Then
                                    ' Three cases by the field's table name: a table named after
                                    ' this entity, a table named after the entity with its spaces
                                    ' removed, or any other table, whose own name then supplies
                                    ' the prefix.
                                    If DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).TableName.ToUpper.Contains(EntityName.ToUpper) Then
                                        Dim aliasString As String = DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias
                                        ' A field without an alias falls back to its display name,
                                        ' so a matching grid column can still be looked up.
                                        If aliasString Is Nothing Then aliasString = DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).DisplayName
                                        If aliasString = "CREATE_DATE" Then
                                            ' The date column may exist as "<Entity> CREATE_DATE"
                                            ' or as "<Entity> CREATE DATE". The spaced form is
                                            ' used only when the underscored column is absent.
                                            If Not usrGridExGeneric.GridEX.RootTable.Columns.Contains(Me.EntityName & " " & aliasString) Then aliasString = "CREATE DATE"
                                        End If
                                        ' The grid column key is the entity name, a space, then
                                        ' the alias. For example, entity "Project" with alias
                                        ' "Status" is looked up as "Project Status".
                                        If usrGridExGeneric.GridEX.RootTable.Columns.Contains(Me.EntityName & " " & aliasString) Then
                                            ' A column that is present but hidden contributes
                                            ' nothing.
                                            If usrGridExGeneric.GridEX.RootTable.Columns.Item(Me.EntityName & " " & aliasString).Visible Then
                                                ' aliasString can only be Nothing here when both
                                                ' Alias and DisplayName were Nothing.
                                                If Not aliasString Is Nothing Then
                                                    ' An alias that already starts with the entity name
                                                    ' is stripped so the prefix is not doubled. Example:
                                                    ' entity "Project", alias "Project Name" uppercases
                                                    ' to "PROJECT NAME", starts with "PROJECT ", and
                                                    ' becomes "[Project NAME]".
                                                    If If(DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias, aliasString).ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                                                        strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & If(DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias, aliasString).ToUpper.Replace(Me.EntityName.ToUpper & " ", "") & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                                    Else
                                                        ' An alias without the entity prefix is used as is,
                                                        ' e.g. "[Project Status] DESC " for a descending
                                                        ' sort.
                                                        strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & If(DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias, aliasString) & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                                    End If
                                                Else
                                                    ' Only these three user fields are handled when
                                                    ' there is no alias or display name to use. Any
                                                    ' other display name adds nothing.
                                                    If DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).DisplayName = "Record Manager" Or DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).DisplayName = "Record Creator" Or DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).DisplayName = "Last Edited By" Then
                                                        If DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).DisplayName.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                                                            ' Applies the same prefix stripping as above, but to
                                                            ' the display name.
                                                            strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).DisplayName.ToUpper.Replace(Me.EntityName.ToUpper & " ", "") & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                                        Else
                                                            ' Example: "Record Manager" on entity "Project"
                                                            ' gives "[Project Record Manager] ASC ".
                                                            strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).DisplayName & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' The grid has no column under this key, but the raw
                                            ' alias is still written so the sort can use a field
                                            ' that is not shown.
                                            If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                                strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                            End If
                                        End If

                                    ElseIf DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).TableName.ToUpper.Contains(EntityName.Replace(" ", "").ToUpper) Then
                                        ' Covers table names that contain the entity name only
                                        ' once its spaces are removed, e.g. entity "Sales Order"
                                        ' against a table name containing "SALESORDER".
                                        If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                            strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        End If
                                    Else
                                        If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                            ' The prefix is the uppercased table name minus its
                                            ' first five characters, so "CUST_PROJECT" gives
                                            ' "PROJECT". A name shorter than five characters
                                            ' throws and ends in the handler.
                                            Dim sName As String = DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).TableName.ToUpper.Substring(5)
                                            strString += IIf(strString <> String.Empty, ", ", "") + "[" & sName & " " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        End If
                                    End If
                                    ' The first visible custom-entity column is enough. It only
                                    ' has to confirm that such columns are shown.
                                    Exit For

                                End If
                            End If
                        Next
                    ElseIf TypeOf SortCriteria.Property Is Act.Framework.Contacts.ContactFieldDescriptor Then
                        ' Contact, company, group and opportunity fields all follow one pattern: a
                        ' fixed uppercase prefix plus the field alias, written only when a visible
                        ' column of the same descriptor kind exists.
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is ContactFieldDescriptor Then
                                    If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                        ' Example: alias "City" sorted ascending gives "[CONTACT
                                        ' City] ASC ".
                                        strString += IIf(strString <> String.Empty, ", ", "") + "[CONTACT " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    ElseIf TypeOf SortCriteria.Property Is Act.Framework.Companies.CompanyFieldDescriptor Then
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is CompanyFieldDescriptor Then
                                    If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                        ' Example: alias "Industry" sorted descending gives
                                        ' "[COMPANY Industry] DESC ".
                                        strString += IIf(strString <> String.Empty, ", ", "") + "[COMPANY " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                    Exit For
                                End If
                            End If
                        Next

                    ElseIf TypeOf SortCriteria.Property Is Act.Framework.Groups.GroupFieldDescriptor Then
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is Act.Framework.Groups.GroupFieldDescriptor Then
                                    If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                        ' Example: alias "Name" sorted ascending gives "[GROUP
                                        ' Name] ASC ".
                                        strString += IIf(strString <> String.Empty, ", ", "") + "[GROUP " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                    Exit For
                                End If
                            End If
                        Next

                    ElseIf TypeOf SortCriteria.Property Is Act.Framework.Opportunities.OpportunityFieldDescriptor Then
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is OpportunityFieldDescriptor Then
                                    If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                        ' Example: alias "Stage" sorted ascending gives
                                        ' "[OPPORTUNITY Stage] ASC ".
                                        strString += IIf(strString <> String.Empty, ", ", "") + "[OPPORTUNITY " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                    Exit For
                                End If
                            End If
                        Next

                    ElseIf TypeOf SortCriteria.Property Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor Then
                        ' Reached only by mutable-entity descriptors that failed every more
                        ' specific test above. These take the current entity name as their prefix.
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is MutableEntityFieldDescriptor Then
                                    If Not DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias Is Nothing Then
                                        strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                    Exit For
                                End If
                            End If
                        Next

                    ElseIf TypeOf SortCriteria.Property Is Act.Framework.Histories.HistoryFieldDescriptor Then
                        ' History fields are keyed by display name rather than alias, and are
                        ' mapped to underlying column names.
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is Act.Framework.Histories.HistoryFieldDescriptor Then

                                    ' A criterion with no display name adds nothing but still ends
                                    ' the column scan.
                                    If Not DirectCast(SortCriteria.Property, BaseFieldDescriptor).DisplayName Is Nothing Then
                                        ' The comparison uses the uppercased display name, so
                                        ' "Date" and "DATE" both map to START_DATE_TIME. Names not
                                        ' listed pass through uppercased but otherwise unchanged.
                                        Dim mStr As String = DirectCast(SortCriteria.Property, Act.Framework.Histories.HistoryFieldDescriptor).DisplayName.ToUpper
                                        Dim lStr As String = ""
                                        Select Case mStr
                                            Case "RESULT"
                                                lStr = "HISTORY_TYPE"
                                            Case "RECORD MANAGER"
                                                lStr = "RECORD_MANAGER"
                                            Case "DATE"
                                                lStr = "START_DATE_TIME"
                                            Case "CREATION DATE"
                                                lStr = "CREATE_DATE"
                                            Case "EDIT DATE"
                                                lStr = "EDIT_DATE"
                                            Case "END DATE"
                                                lStr = "END_DATE_TIME"
                                            Case Else
                                                lStr = mStr
                                        End Select
                                        ' DETAILS is written as the qualified column
                                        ' HISTORY.DETAILS without brackets, and the fragment
                                        ' starts with a space.
                                        If lStr = "DETAILS" Then

                                            strString += IIf(strString <> String.Empty, ", ", "") + " HISTORY." + lStr & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        Else
                                            ' Example: display name "End Date" sorted descending
                                            ' gives "[HISTORY END_DATE_TIME] DESC ".
                                            strString += IIf(strString <> String.Empty, ", ", "") + "[HISTORY " & lStr & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        End If
                                    End If
                                    Exit For
                                End If
                            End If
                        Next

                    ElseIf TypeOf SortCriteria.Property Is System.ComponentModel.PropertyDescriptor Then
                        ' Plain property descriptors are keyed by property Name, which is
                        ' translated from a framework property name to a column name.
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is System.ComponentModel.PropertyDescriptor Then
                                    If SortCriteria.Property.Name IsNot Nothing Then
                                        ' Names not listed below pass through unchanged, keeping
                                        ' their original casing.
                                        Dim sName As String = SortCriteria.Property.Name
                                        If SortCriteria.Property.Name = "CreateDate" Then
                                            sName = "CREATE_DATE"
                                        ElseIf SortCriteria.Property.Name = "HistoryType" Then
                                            sName = "HISTORY_TYPE"
                                        ElseIf SortCriteria.Property.Name = "StartDate" Then
                                            sName = "START_DATE_TIME"
                                        ElseIf SortCriteria.Property.Name = "EditDate" Then
                                            sName = "EDIT_DATE"
                                        ElseIf SortCriteria.Property.Name = "ManageUserName" Then
                                            sName = "RECORD_MANAGER"
                                        ElseIf SortCriteria.Property.Name = "NoteText" Then
                                            sName = "NOTE"
                                        ElseIf SortCriteria.Property.Name = "DisplayDate" Then
                                            sName = "NOTE_DATE"
                                        ElseIf SortCriteria.Property.Name = "IsPrivate" Then
                                            sName = "PRIVATE"
                                        ElseIf SortCriteria.Property.Name = "CreateUserName" Then
                                            sName = "RECORD_CREATOR"
                                        ElseIf SortCriteria.Property.Name = "EndDate" AndAlso DirectCast(column.Tag, Act.Framework.Histories.HistoryFieldDescriptor).TableName.ToUpper = "TBL_HISTORY" Then
                                            sName = "END_DATE_TIME"
                                        ElseIf SortCriteria.Property.Name = "EndDate" AndAlso DirectCast(column.Tag, Act.Framework.Histories.HistoryFieldDescriptor).TableName.ToUpper = "TBL_ATTACHMENT" Then
                                            sName = "END_DATE_TIME"
                                        End If
                                        ' This test uses the HostTableName field, not the
                                        ' CurrentHostTableName argument. Note text on the note
                                        ' table is ordered by the qualified column NOTE.NOTE.
                                        If sName = "NOTE" And HostTableName = ACTData.ACTTableName.NOTE Then
                                            strString += IIf(strString <> String.Empty, ", ", "") + " NOTE." + sName & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        Else
                                            ' Otherwise the prefix is the uppercased entity name.
                                            ' For example, "DisplayDate" on entity "Note" gives
                                            ' "[NOTE NOTE_DATE] ASC ".
                                            strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName.ToUpper & " " & sName & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                        End If
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    Else
                        ' Fallback for any descriptor type not tested above. It reads the alias
                        ' through a custom-entity cast.
                        For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                            If column.Visible Then
                                If column.Tag IsNot Nothing AndAlso TypeOf column.Tag Is CustomEntityFieldDescriptor Then
                                    ' This cast requires the property to be a custom-entity
                                    ' descriptor. Any other type throws, and the exception goes to
                                    ' the handler below.
                                    If Not DirectCast(SortCriteria.Property, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).Alias Is Nothing Then
                                        strString += IIf(strString <> String.Empty, ", ", "") + "[" & EntityName & " " & DirectCast(SortCriteria.Property, MutableEntityFieldDescriptor).Alias & "]" & IIf(SortCriteria.Order = ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ' Two spaces follow ORDER BY, and callers receive the keyword already attached.
            If strString <> String.Empty Then
                Return "ORDER BY  " & strString
            Else
                Return String.Empty
            End If

        Catch ex As Exception
            ' After logging, the function returns Nothing rather than String.Empty, so callers may
            ' receive either value when no order applies.
            LogError.Write(ex, "GetSortStringFromCriteria")
        End Try
    End Function

#End Region

#End Region

#End Region

#End Region

#End Region

End Class
