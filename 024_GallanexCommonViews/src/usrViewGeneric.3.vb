' Turns the grid's column data members, which are an entity prefix plus a field name, into SQL
' fragments for the view's query. It maps them to bracketed [TABLE].[COLUMN] references, decides
' from rule tables or entity flags whether to use DISTINCT and which parent entities apply, joins
' filter-panel criteria with a one-record condition into a WHERE clause, and turns the Janus
' GridEX sort keys into ORDER BY text. These members share state held elsewhere in the class:
' EntityViewMode, the oDSYesNo and oDSShowFor rule datasets, EntityManager and the
' usrGridExGeneric grid. Each string-returning member logs any exception through LogError.Write
' and returns an empty string instead of throwing.
#Region "Imports..."
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.CustomEntities
Imports System.Windows.Forms
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports library = Gallanex.Common.Utilities.Library
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Variables..."
    '================================================================================
    '                               V A R I A B L E S 
    '================================================================================

#End Region


#Region "Properties..."
    '================================================================================
    '                               P R O P E R T I E S 
    '================================================================================
    Private Function ConvertDataMemberForOLEDB2(ByVal sDataMember As String, ByVal ACTField As Object, Optional ByVal OrderBy As Boolean = False) As String
        ' Maps one data member to a column reference; OrderBy only matters for fields whose prefix
        ' does not match a special name, where it may wrap large text or image fields in CONVERT.
        Try
            ConvertDataMemberForOLEDB2 = String.Empty
            ' Uppercasing makes the Case labels, which are also uppercased, match however the
            ' caller spelled the name, and it also makes every returned column name uppercase.
            sDataMember = sDataMember.ToUpper

            ' Text is the fallback type, so a missing or unreadable field type leads to the plain,
            ' unconverted reference.
            Dim eDataType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Text
            If Not ACTField Is Nothing Then
                Try
                    ' ACTField is typed Object, so this property is read late-bound at run time;
                    ' if the object has no such member, the exception is swallowed and eDataType
                    ' stays Text.
                    eDataType = ACTField.ACTFieldType
                Catch ex As Exception

                End Try
            End If
            ' The prefix runs up to and including the first space, so "CONTACT CREATE DATE" gives
            ' "CONTACT ". With no space, IndexOf returns -1, the length becomes 0 and the prefix
            ' is empty.
            Dim preparser As String = sDataMember.Substring(0, sDataMember.IndexOf(" ") + 1)
            ' A member without an entity prefix cannot be qualified with a table, so it yields an
            ' empty string.
            If preparser = String.Empty Then
                Return String.Empty
            End If
            ' The whole uppercased member is matched against prefix plus known system field names,
            ' whose database columns use underscores instead of spaces.
            Select Case sDataMember
                ' Both spellings map to one column, for example "CONTACT CREATION DATE" becomes
                ' "[CONTACT].[CREATE_DATE]".
                Case preparser & "Create Date".ToUpper, preparser & "CREATION DATE".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[CREATE_DATE]"
                Case preparser & "Edit Date".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[EDIT_DATE]"
                Case preparser & "Last Edited by".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_EDITED_BY]"
                Case preparser & "Record Creator".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[RECORD_CREATOR]"
                Case preparser & "Record Manager".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[RECORD_MANAGER]"
                Case preparser & "Birth Date".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[BIRTH_DATE]"
                Case preparser & "IMPORT DATE".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[IMPORT_DATE]"
                Case preparser & "LAST ATTEMPT".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_ATTEMPT]"
                Case preparser & "LAST E-MAIL".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_E-MAIL]"
                Case preparser & "LAST MEETING".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_MEETING]"
                Case preparser & "LAST REACH".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LAST_REACH]"
                Case preparser & "LETTER DATE".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[LETTER_DATE]"
                ' Matches the entity's own ID field, for example "GROUP GROUPID" becomes
                ' "[GROUP].[GROUPID]".
                Case preparser & preparser.Trim & "ID".ToUpper
                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + preparser.Trim + "ID]"
                Case Else
                    ' Strips the prefix so only the field part is bracketed, for example "CONTACT
                    ' PHONE" gives "PHONE" and then "[CONTACT].[PHONE]".
                    If sDataMember.ToUpper.StartsWith(preparser.ToUpper) Then
                        sDataMember = sDataMember.Substring(sDataMember.IndexOf(" ") + 1)
                    End If
                    ' Only ORDER BY references need type conversion; the plain reference is used
                    ' otherwise.
                    If OrderBy Then
                        ' When the host table is Note, the type is looked up from the entity's own
                        ' field descriptor rather than taken from ACTField; fields of the four
                        ' core entities are left unconverted.
                        If HostTableName = ACTTableName.Note Then
                            Select Case preparser
                                Case "CONTACT "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case "COMPANY "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case "GROUP "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case "OPPORTUNITY "
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                Case Else
                                    Dim field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                                    ' The descriptor is searched by this view's EntityName joined
                                    ' with the stripped field name.
                                    field = CustomSubEntity.GetFieldDescriptorByANYString(Me.EntityName & " " & sDataMember, Me.EntityManager)
                                    If Not field Is Nothing Then

                                        Select Case field.ACTFieldType
                                            Case Act.Framework.Database.FieldDataType.CharacterLarge
                                                ' SQL Server cannot sort on large text or image
                                                ' columns, so they are converted. Text is cut to
                                                ' 8000 characters and images to 50 bytes, so
                                                ' ordering depends only on that leading part.
                                                ConvertDataMemberForOLEDB2 = " CONVERT([VARCHAR](8000), [" + preparser.Trim + "].[" + sDataMember + "])"
                                            Case Act.Framework.Database.FieldDataType.Image
                                                ConvertDataMemberForOLEDB2 = " CONVERT([VARBINARY](50), [" + preparser.Trim + "].[" + sDataMember + "])"
                                            Case Else
                                                ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                                        End Select


                                    Else
                                        ' An unknown field on a Note view gives no usable column,
                                        ' so the caller gets an empty string.
                                        Return String.Empty
                                    End If
                            End Select
                        Else
                            ' For other host tables, the type read from the ACTField argument at
                            ' the top decides whether to convert.
                            Select Case eDataType
                                Case Act.Framework.Database.FieldDataType.CharacterLarge
                                    ConvertDataMemberForOLEDB2 = " CONVERT([VARCHAR](8000), [" + preparser.Trim + "].[" + sDataMember + "])"
                                Case Act.Framework.Database.FieldDataType.Image
                                    ConvertDataMemberForOLEDB2 = " CONVERT([VARBINARY](50), [" + preparser.Trim + "].[" + sDataMember + "])"
                                Case Else
                                    ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                            End Select
                        End If

                    Else
                        ConvertDataMemberForOLEDB2 = "[" + preparser.Trim + "].[" + sDataMember + "]"
                    End If

            End Select
            ' Returns the reference built by whichever branch matched.
            Return ConvertDataMemberForOLEDB2
        Catch ex As Exception
            LogError.Write(ex, "ConvertDataMemberForOLEDB2")
        End Try
        ' Reached only after an exception has been logged.
        Return String.Empty
    End Function

    ''' <summary>
    ''' History and Note views never use DISTINCT. The three listed view modes read the "DISTINCT"
    ''' row of the Rules table, and any other mode, or a missing row, gives True.
    ''' </summary>
    Private ReadOnly Property SQLSelectDistinct() As Boolean
        Get
            If EntityName.ToUpper = "HISTORY" Or EntityName.ToUpper = "NOTE" Then
                Return False
            End If
            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Write_Layout Then
                For Each row As DataRow In oDSYesNo.Tables("Rules").Rows
                    If row("Key").ToString.ToUpper = "DISTINCT" Then
                        ' The isEnabled cell is converted implicitly to Boolean when returned.
                        Return row("isEnabled")
                    End If
                Next
            ElseIf EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.List_View Then
                For Each row As DataRow In oDSYesNo.Tables("Rules").Rows
                    If row("Key").ToString.ToUpper = "DISTINCT" Then
                        Return row("isEnabled")
                    End If
                Next
            ElseIf EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Data_View Then
                For Each row As DataRow In oDSYesNo.Tables("Rules").Rows
                    If row("Key").ToString.ToUpper = "DISTINCT" Then
                        Return row("isEnabled")
                    End If
                Next
            Else
                Return True
            End If
            Return True
        End Get

    End Property

    ''' <summary>
    ''' In the layout-writing mode, the answer comes from the per-key rule rows. In every other
    ''' mode, it comes from the managed entity's ParentEntity bit flags.
    ''' </summary>
    Private ReadOnly Property SQLShowForEntity(ByVal key As String) As Boolean
        Get
            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Write_Layout Then
                For Each row As DataRow In oDSShowFor.Tables("Rules").Rows
                    If row("Key").ToString.ToUpper = key.ToUpper Then
                        Return row("isEnabled")
                    End If
                Next
                ' A key with no rule row is treated as not shown.
                Return False
            Else

                Select Case key.ToUpper
                    Case "CONTACTS"
                        ' This is a bitwise flag test. For example, if ParentEntity has the
                        ' Contacts and Groups bits set, this returns True, while the "COMPANIES"
                        ' case returns False.
                        Return (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Classes.SubEntityType.Contacts) = Gallanex.Common.Classes.SubEntityType.Contacts
                    Case "COMPANIES"
                        Return (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Classes.SubEntityType.Companies) = Gallanex.Common.Classes.SubEntityType.Companies
                    Case "GROUPS"
                        Return (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Classes.SubEntityType.Groups) = Gallanex.Common.Classes.SubEntityType.Groups
                    Case "OPPORTUNITIES"
                        Return (EntityManager.ManagedEntity.ParentEntity And Gallanex.Common.Classes.SubEntityType.Opportunities) = Gallanex.Common.Classes.SubEntityType.Opportunities
                    Case Else
                        Return False
                End Select

            End If


        End Get
    End Property

    ''' <summary>
    ''' Builds the complete WHERE clause from filter-panel criteria and an optional single-record
    ''' condition; it returns empty when neither exists.
    ''' </summary>
    Private ReadOnly Property SQLWhereStringfromUI(ByVal WhereStringForOneRecord As String) As String
        Get
            Try
                Dim StringfromFilterPanels As String = String.Empty
                ' List views take no filter-panel criteria, so only the one-record condition can
                ' apply there.
                If EntityViewMode <> Utilities.GallanexEnumorators.EntityViewMode.List_View Then
                    StringfromFilterPanels = GetSQLWhereStringfromFilterPanels()
                End If

                'Combine the filter panel string and the one-record string into a WHERE clause.
                If StringfromFilterPanels = String.Empty And WhereStringForOneRecord = String.Empty Then
                    Return String.Empty
                ElseIf StringfromFilterPanels <> String.Empty And WhereStringForOneRecord = String.Empty Then
                    Return "WHERE " & StringfromFilterPanels
                ElseIf StringfromFilterPanels = String.Empty And WhereStringForOneRecord <> String.Empty Then
                    Return "WHERE " & WhereStringForOneRecord
                ElseIf StringfromFilterPanels <> String.Empty And WhereStringForOneRecord <> String.Empty Then
                    ' For example, panel text "A" and record text "B" give "WHERE A AND B". The
                    ' caller's condition is appended unparenthesised.
                    Return "WHERE " & StringfromFilterPanels & " AND " & WhereStringForOneRecord
                End If
            Catch ex As Exception
                LogError.Write(ex, "SQLWhereStringfromUI")
            End Try

            ' The four branches above cover every combination, so this line runs only after an
            ' exception has been logged.
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Produces an ORDER BY clause from the grid's sort keys, using the full data member as the
    ''' bracketed column name; the sort can only apply when every sort key belongs to EntityName.
    ''' </summary>
    Private ReadOnly Property SQLSortStringfromGridEx(ByVal EntityName As String) As String
        Get
            Try
                SQLSortStringfromGridEx = String.Empty
                Dim SortString As String = String.Empty
                ' No sort keys, or an empty collection, gives no ORDER BY.
                If Not usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing Then
                    If usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then
                        Return SortString
                    End If
                    For Each sortkey As Janus.Windows.GridEX.GridEXSortKey In usrGridExGeneric.GridEX.RootTable.SortKeys
                        ' Any sort key from another entity stops the loop and returns empty, which
                        ' discards keys already added.
                        If sortkey.Column.DataMember.StartsWith(EntityName & " ") Then
                            ' Hidden columns are skipped without cancelling the sort.
                            If sortkey.Column.Visible Then
                                Dim Column = sortkey.Column.DataMember
                                ' The three contact-list variants are all sorted by the single
                                ' "CONTACT CONTACT" column.
                                If Column = "CONTACT Contacts - All" Or Column = "CONTACT Contacts - No Users" Or Column = "CONTACT Contacts - User Only" Then

                                    Column = "CONTACT CONTACT"

                                End If
                                ' Keys are appended in grid order, joined by commas. For example,
                                ' NAME ascending then CITY descending gives " [CONTACT NAME]  ASC
                                ' ,  [CONTACT CITY]  DESC ".
                                SortString = IIf(SortString <> String.Empty, SortString +
                                                 ",  [" + Column + "] " +
                                                 IIf(sortkey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC "),
                                                 " [" + Column + "] " +
                                                 IIf(sortkey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC "))
                            End If
                        Else
                            Return String.Empty
                        End If

                    Next
                End If
                ' The "ORDER BY " prefix is added only when at least one visible key was
                ' collected.
                Return IIf(SortString = String.Empty, String.Empty, "ORDER BY " & SortString)
            Catch ex As Exception
                LogError.Write(ex, "SQLSortStringfromGridEx")
            End Try

            Return String.Empty
        End Get

    End Property

    ''' <summary>
    ''' The counterpart for parent-table sorting accepts only keys whose prefix is neither
    ''' EntityName nor one of the four core entities; any such key returns empty.
    ''' </summary>
    Private ReadOnly Property SQLSortStringfromGridExforParent(ByVal EntityName As String) As String
        Get
            Try
                SQLSortStringfromGridExforParent = String.Empty
                Dim SortString As String = String.Empty
                If Not usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing Then
                    If usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then
                        Return SortString
                    End If
                    For Each sortkey As Janus.Windows.GridEX.GridEXSortKey In usrGridExGeneric.GridEX.RootTable.SortKeys
                        If Not sortkey.Column.DataMember.StartsWith(EntityName & " ") _
                           And Not sortkey.Column.DataMember.StartsWith("CONTACT ") _
                           And Not sortkey.Column.DataMember.StartsWith("COMPANY ") _
                            And Not sortkey.Column.DataMember.StartsWith("GROUP ") _
                            And Not sortkey.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                            ' Hidden parent columns are skipped, while a key on an excluded prefix
                            ' still cancels the whole result.
                            If sortkey.Column.Visible Then
                                Dim Column = sortkey.Column.DataMember

                                SortString = IIf(SortString <> String.Empty, SortString +
                                                 ",  [" + Column + "] " +
                                                 IIf(sortkey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC "),
                                                 " [" + Column + "] " +
                                                 IIf(sortkey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " ASC ", " DESC "))
                            End If
                        Else
                            Return String.Empty
                        End If

                    Next
                End If
                ' Returns empty when all matching keys were on hidden columns.
                Return IIf(SortString = String.Empty, String.Empty, "ORDER BY " & SortString)
            Catch ex As Exception
                LogError.Write(ex, "SQLSortStringfromGridEx")
            End Try

            Return String.Empty

        End Get
    End Property

    ''' <summary>
    ''' Finds the parent table as the prefix of the first visible column not belonging to
    ''' EntityName, the four core entities, Note or History. For example, "PROJECT NAME" gives
    ''' "PROJECT".
    ''' </summary>
    Private ReadOnly Property ParentTableNamefromGridEx(ByVal EntityName As String) As String
        Get
            Try
                ParentTableNamefromGridEx = String.Empty
                For Each col As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If col.Visible Then
                        If Not col.DataMember.StartsWith(EntityName & " ") _
                                   And Not col.DataMember.StartsWith("CONTACT ") _
                                   And Not col.DataMember.StartsWith("COMPANY ") _
                                   And Not col.DataMember.StartsWith("GROUP ") _
                                   And Not col.DataMember.StartsWith("OPPORTUNITY ") _
                                   And Not col.DataMember.StartsWith("NOTE ") _
                                   And Not col.DataMember.StartsWith("HISTORY ") Then
                            ' A data member with no space passes the checks above, but then
                            ' IndexOf gives -1 and Substring throws; that exception is logged and
                            ' empty is returned.
                            Return col.DataMember.Substring(0, col.DataMember.ToString.IndexOf(" "))
                        End If
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "ParentTableNamefromGridEx")
            End Try

            ' Empty means no visible column came from a parent table.
            Return String.Empty
        End Get
    End Property
#End Region

End Class
