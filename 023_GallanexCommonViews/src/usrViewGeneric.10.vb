' Builds an SQL ORDER BY clause from the view's entity sort criteria, turning each criterion's
' field descriptor into the column name form the grid's query uses. The one function walks
' EntitySortCriteria in order and picks a naming form by the descriptor's runtime type. For most
' types it writes a term only when the root table of the usrGridExGeneric grid has a visible
' column of the matching kind, found either by Tag type or by column key. Terms are joined with
' commas in criterion order, so the first criterion is the primary sort key. The function reads
' EntityName and HostTableName from the enclosing control and logs errors through LogError instead
' of raising them.
Imports Act
Imports Act.Framework
Imports Act.Framework.Actions
Imports Act.Framework.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Worksheets
Imports Act.Framework.Documents
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports Act.Framework.Opportunities
Imports Act.Framework.Search
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI.Subpanels
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService

Imports Janus.Windows.GridEX

Imports Gallanex.Common.WebService.CheckAccessServiceReference
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Janus.Windows.UI.Tab
Imports Gallanex.Common.UI
Imports Gallanex.Common.DocEngine.Classes
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.UI.Dialogs

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Private properties "
    ''' <summary>
    ''' Returns "ORDER BY  " followed by comma-separated terms such as "[Project NAME] ASC ,
    ''' [COMPANY Name] DESC ", or an empty string when no criterion produced a term. Each term ends
    ''' with a space because the direction is written as " ASC " or " DESC ". If any step throws,
    ''' the Catch logs the error and the function reaches End Function without a Return, so the
    ''' caller receives Nothing, not an empty string.
    ''' </summary>
    Private Function GetSortStringFromEntitySortCriteria() As String
        Try
            ' Built up with +=. Every append puts ", " in front only when sortText already holds
            ' text, so the first term never gets a leading comma.
            Dim sortText As String = ""
            Dim tempColumn As GridEXColumn
            ' No criteria gives an empty string, the same result as criteria that match no visible
            ' columns.
            If Me.EntitySortCriteria Is Nothing Then Return ""

            ' Branch order matters. The custom-entity, contact, company, group and opportunity
            ' descriptors are tested before the general MutableEntityFieldDescriptor branch, and
            ' custom-entity descriptors are cast to that type below. Moving the general test up
            ' would send those criteria into the generic "[EntityName alias]" form.
            For Each criterium As Act.Shared.Collections.SortCriteria In Me.EntitySortCriteria
                ' For this and the Tag-based branches, the loop only checks that some visible
                ' column has a Tag of the same descriptor type. It never compares that column with
                ' the criterion's own field, so any visible column of the right kind allows the
                ' term.
                If TypeOf criterium.Property Is Framework.CustomEntities.CustomEntityFieldDescriptor Then
                    ' Hidden columns are skipped, so a criterion whose only matching columns are
                    ' hidden adds nothing to the clause.
                    For Each tempColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If tempColumn.Visible Then
                            If TypeOf tempColumn.Tag Is Framework.CustomEntities.CustomEntityFieldDescriptor Then

                                ' Picks the bracket prefix by how the criterion's table name
                                ' relates to EntityName, compared case-insensitively. First it
                                ' tries a plain substring match, then a match with the spaces
                                ' removed from EntityName, and otherwise it derives the prefix
                                ' from the table name itself.
                                If DirectCast(CType(criterium.Property, Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToUpper.Contains(Me.EntityName.ToUpper) Then
                                    If CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                        'This is a primary entity custom column
                                        If CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias.ToUpper.StartsWith(Me.EntityName.ToUpper & " ") Then
                                            ' When the upper-cased alias already begins with the
                                            ' entity name and a space, that prefix is removed to
                                            ' avoid doubling it. For example, EntityName "Project"
                                            ' with alias "Project Name" gives "PROJECT NAME", then
                                            ' "NAME", then "[Project NAME]". Replace removes every
                                            ' occurrence of "PROJECT ", not only the leading one,
                                            ' and the remaining alias stays upper-cased.
                                            sortText += IIf(sortText <> String.Empty, ", ", "") & "[" & EntityName & " " & _
                                           CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias.ToUpper.Replace(Me.EntityName.ToUpper & " ", "") & _
                                           "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                        Else
                                            ' An alias without the entity prefix keeps its
                                            ' original case, for example "[Project Budget]".
                                            sortText += IIf(sortText <> String.Empty, ", ", "") & "[" & EntityName & " " & _
                                           CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                           "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                        End If

                                    End If
                                ElseIf DirectCast(CType(criterium.Property, Framework.CustomEntities.CustomEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToUpper.Contains(Me.EntityName.Replace(" ", "").ToUpper) Then
                                    ' This branch catches entity names with spaces whose table
                                    ' names have none. For example, EntityName "Sales Item"
                                    ' matches a table name containing "SALESITEM", and the term
                                    ' still uses EntityName with its space.
                                    If CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                        'This is a primary entity custom column
                                        sortText += IIf(sortText <> String.Empty, ", ", "") & "[" & EntityName & " " & _
                                           CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                           "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                Else
                                    If CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                        'This is a primary entity custom column
                                        Dim Ent As String = DirectCast(DirectCast(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName.ToUpper().Substring(5)

                                        ' Ent is the upper-cased table name with its first five
                                        ' characters dropped, so the prefix comes from the table,
                                        ' not from EntityName. A table name shorter than five
                                        ' characters makes Substring throw, and the Catch handles
                                        ' it.
                                        sortText += IIf(sortText <> String.Empty, ", ", "") & "[" & Ent & " " & _
                                           CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                           "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                End If


                                ' Leaves the column scan after the first visible custom-entity
                                ' column, even when the alias was Nothing and nothing was
                                ' appended. Each criterion therefore adds at most one term here.
                                Exit For
                            End If
                        End If
                    Next
                ElseIf TypeOf criterium.Property Is Framework.Contacts.ContactFieldDescriptor Then
                    ' Contact columns are looked up by key "CONTACT " plus the alias, and then by
                    ' display name. A Nothing result from both lookups means the criterion is
                    ' skipped.
                    tempColumn = usrGridExGeneric.GridEX.RootTable.Columns("CONTACT " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias)
                    If tempColumn Is Nothing Then tempColumn = usrGridExGeneric.GridEX.RootTable.Columns("CONTACT " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName)

                    If tempColumn IsNot Nothing Then
                        If tempColumn.Visible Then
                            ' The term's shape depends on the host table. A contact host uses the
                            ' "[SECONDARY_alias]" form, a history host qualifies the column with
                            ' the [CONTACT] table, and any other host uses the bracketed "CONTACT
                            ' alias" name.
                            If HostTableName = ACTData.ACTTableName.contact Then
                                ' Only the alias is used here. If the column was found by display
                                ' name and the alias is Nothing, the term becomes "[SECONDARY_]".
                                sortText += IIf(sortText <> String.Empty, ", ", "") & "[SECONDARY_" & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                               "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")

                            ElseIf HostTableName = ACTData.ACTTableName.history Then
                                sortText += IIf(sortText <> String.Empty, ", ", "") & "[CONTACT]." & "[" & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                            "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                            Else
                                'could be sorting up an entity other than contact and history, for whatever reason.
                                If CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                    ' Alias is preferred, and the display name is the fallback
                                    ' when no alias is set.
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "[CONTACT " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                Else
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "[CONTACT " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName & _
                                "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                End If
                            End If
                        End If
                    End If
                ElseIf TypeOf criterium.Property Is Framework.Companies.CompanyFieldDescriptor Then
                    ' Company fields write "[COMPANY alias]" when any visible column is tagged
                    ' with a company descriptor.
                    For Each tempColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If tempColumn.Visible Then
                            If TypeOf tempColumn.Tag Is Framework.Companies.CompanyFieldDescriptor Then
                                If CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "[COMPANY " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                    "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    ' The Exit For sits inside the alias test, so a Nothing alias
                                    ' keeps scanning but can never append anything.
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf criterium.Property Is Framework.Groups.GroupFieldDescriptor Then
                    ' Group fields follow the same pattern as company fields, with a "[GROUP
                    ' alias]" prefix.
                    For Each tempColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If tempColumn.Visible Then
                            If TypeOf tempColumn.Tag Is Framework.Groups.GroupFieldDescriptor Then
                                If CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "[GROUP " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                            "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf criterium.Property Is Framework.Opportunities.OpportunityFieldDescriptor Then
                    ' Opportunity terms are table-qualified, OPPORTUNITY.[alias], unlike the
                    ' "[<EntityName> alias]" form of the general mutable-entity branch below.
                    tempColumn = usrGridExGeneric.GridEX.RootTable.Columns("OPPORTUNITY " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias)
                    ' The display name is the fallback key when no column is keyed by the alias.
                    If tempColumn Is Nothing Then tempColumn = usrGridExGeneric.GridEX.RootTable.Columns("OPPORTUNITY " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName)
                    If tempColumn IsNot Nothing Then
                        If tempColumn.Visible Then
                            If CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                sortText += IIf(sortText <> String.Empty, ", ", "") & "OPPORTUNITY.[" & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                ' Continue For moves to the next criterion. This is the same as
                                ' falling out of the If chain, since nothing follows it inside the
                                ' loop body.
                                Continue For
                            ElseIf CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName IsNot Nothing Then
                                ' With no alias, the display name is used. "Record Manager" and
                                ' "Record Creator" have their spaces replaced by underscores,
                                ' giving OPPORTUNITY.[Record_Manager], while other display names
                                ' are written unchanged inside the brackets.
                                If CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName = "Record Manager" Then
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "OPPORTUNITY.[" & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName.Replace(" ", "_") & _
                                    "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                ElseIf CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName = "Record Creator" Then
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "OPPORTUNITY.[" & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName.Replace(" ", "_") & _
                                    "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                Else
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "OPPORTUNITY.[" & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName & _
                                    "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                End If
                                Continue For
                            End If
                        End If
                    End If
                ElseIf TypeOf criterium.Property Is Framework.MutableEntities.MutableEntityFieldDescriptor Then

                    ' Any mutable-entity descriptor not matched above is written with the
                    ' EntityName prefix.
                    For Each tempColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If tempColumn.Visible Then
                            ' Any Tag that is a MutableEntityFieldDescriptor satisfies this test,
                            ' including Tags of the more specific descriptor types handled above.
                            If TypeOf tempColumn.Tag Is Framework.MutableEntities.MutableEntityFieldDescriptor Then
                                If CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "[" & EntityName & " " & CType(criterium.Property, Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                    "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf criterium.Property Is Framework.Activities.ActivityFieldDescriptor Then
                    ' Activity fields use the descriptor's Name, not an alias.
                    For Each tempColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If tempColumn.Visible Then
                            If TypeOf tempColumn.Tag Is Framework.Activities.ActivityFieldDescriptor Then
                                If CType(criterium.Property, Framework.Activities.ActivityFieldDescriptor).Name IsNot Nothing Then

                                    Dim s = CType(criterium.Property, Framework.Activities.ActivityFieldDescriptor).Name
                                    Select Case s
                                        ' OccurDate is renamed to "[ACTIVITY Date]". Every other
                                        ' name is written as "[ACTIVITY <Name>]".
                                        Case "OccurDate"
                                            sortText += IIf(sortText <> String.Empty, ", ", "") & "[ACTIVITY Date]" & _
                                            IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                        Case Else
                                            sortText += IIf(sortText <> String.Empty, ", ", "") & "[ACTIVITY " & CType(criterium.Property, Framework.Activities.ActivityFieldDescriptor).Name & _
                                            "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End Select
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                ElseIf TypeOf criterium.Property Is PropertyDescriptor Then
                    ' Plain property descriptors reach this branch only when none of the Act
                    ' descriptor type tests above matched.
                    For Each tempColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If tempColumn.Visible Then
                            If TypeOf tempColumn.Tag Is PropertyDescriptor Then
                                'This is a history field
                                If CType(criterium.Property, PropertyDescriptor).Name IsNot Nothing Then
                                    ' Maps the descriptor's property name to an upper-case column
                                    ' name, for example CreateDate to CREATE_DATE and NoteText to
                                    ' NOTE. Names not in the list are used unchanged.
                                    Dim columnName As String = CType(criterium.Property, PropertyDescriptor).Name
                                    If CType(criterium.Property, PropertyDescriptor).Name = "CreateDate" Then
                                        columnName = "CREATE_DATE"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "HistoryType" Then
                                        columnName = "HISTORY_TYPE"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "StartDate" Then
                                        columnName = "START_DATE_TIME"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "EditDate" Then
                                        columnName = "EDIT_DATE"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "ManageUserName" Then
                                        columnName = "RECORD_MANAGER"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "NoteText" Then
                                        columnName = "NOTE"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "DisplayDate" Then
                                        columnName = "NOTE_DATE"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "IsPrivate" Then
                                        columnName = "PRIVATE"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "CreateUserName" Then
                                        columnName = "RECORD_CREATOR"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "EndDate" AndAlso CType(DirectCast(DirectCast(tempColumn.Tag, Act.Framework.Histories.HistoryFieldDescriptor), Act.Framework.ComponentModel.BaseFieldDescriptor), Act.Framework.ComponentModel.BaseFieldDescriptor).TableName.ToUpper = "TBL_HISTORY" Then
                                        columnName = "END_DATE_TIME"
                                    ElseIf CType(criterium.Property, PropertyDescriptor).Name = "EndDate" AndAlso CType(DirectCast(DirectCast(tempColumn.Tag, Act.Framework.Histories.HistoryFieldDescriptor), Act.Framework.ComponentModel.BaseFieldDescriptor), Act.Framework.ComponentModel.BaseFieldDescriptor).TableName.ToUpper = "TBL_ATTACHMENT" Then
                                        columnName = "END_DATE_TIME"
                                    End If

                                    ' Details on a history host and notes on a note host are
                                    ' table-qualified without brackets. For example, NoteText on a
                                    ' note host gives " NOTE.NOTE ASC ". And evaluates both sides,
                                    ' which is harmless here because neither side has side
                                    ' effects.
                                    If columnName.ToUpper = "DETAILS" And HostTableName = ACTData.ACTTableName.history Then
                                        sortText += IIf(sortText <> String.Empty, ", ", "") & " HISTORY." & columnName & _
                                            IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    ElseIf columnName.ToUpper = "NOTE" And HostTableName = ACTData.ACTTableName.note Then
                                        sortText += IIf(sortText <> String.Empty, ", ", "") & " NOTE." & columnName & _
                                            IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    Else
                                        ' Every other name is written with the upper-cased entity
                                        ' name prefix. For example, CreateDate on EntityName
                                        ' "History" gives "[HISTORY CREATE_DATE] DESC ".
                                        sortText += IIf(sortText <> String.Empty, ", ", "") & "[" & EntityName.ToUpper & " " & columnName & _
                                        "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")
                                    End If
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Else
                    ' Handles descriptors that matched none of the type tests above. It uses the
                    ' same "[EntityName alias]" form as a primary-entity custom column, provided a
                    ' visible custom-entity column exists.
                    For Each tempColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If tempColumn.Visible Then
                            If TypeOf tempColumn.Tag Is Framework.CustomEntities.CustomEntityFieldDescriptor Then
                                'This is a primary entity custom column
                                If CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias IsNot Nothing Then
                                    sortText += IIf(sortText <> String.Empty, ", ", "") & "[" & EntityName & " " & _
                                        CType(criterium.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias & _
                                        "]" & IIf(criterium.Order = ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ")

                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' The clause prefix is added only when at least one term was produced, so callers can
            ' append the result to a query without checking it first.
            If sortText <> String.Empty Then
                ' The keyword is followed by two spaces. Callers use the string as is.
                Return "ORDER BY  " & sortText
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            ' The error is logged with the function name as context, and nothing is rethrown.
            LogError.Write(ex, "GetSortStringFromEntitySortCriteria")
        End Try
    End Function


#End Region

End Class
