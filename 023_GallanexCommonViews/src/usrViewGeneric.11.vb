' Turns the visible layout of the generic view into SQL text and answers which table the displayed
' columns belong to. It reads the Janus GridEX root table's columns and sort keys, and, when they
' are visible, the chart series and pivot fields. Every grid column's DataMember has the form
' "PREFIX Field", and the text before the first space marks the owning table, such as CONTACT,
' COMPANY, GROUP, OPPORTUNITY, NOTE, HISTORY or the custom entity's name. The members only read
' the controls and build strings from them. Most of them catch exceptions, log them through
' LogError.Write and fall back to an empty string or False.
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.Reports
Imports Act.Framework.DynamicCriteria
Imports Act.Framework.Pivots
Imports Act.Framework.Charts
Imports System.Data.OleDb
Imports Janus.Windows.FilterEditor
Imports Act.Framework.Securities
Imports Act.Framework.Histories
Imports Act.Framework.Notes
Imports System.ComponentModel
Imports Gallanex.UI.Designer
Imports System.Drawing.Design
Imports Act.UI.Renderer
Imports Act.Framework.Components
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Languages
Imports Act.Framework.Companies
Imports DevExpress.XtraPivotGrid
Imports System.Data.DataSetExtensions
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region " Fields "

#End Region


#Region " Private Methods "

    ''' <summary>
    ''' Returns True only when every grid sort key belongs to the given table, judged by a
    ''' case-insensitive DataMember prefix. For ContactsTable, the keys "CONTACT Name" and "CONTACT
    ''' City" give True, and adding "COMPANY Name" gives False. With no sort keys, or with a table
    ''' name outside the four listed cases, the loop never returns False, so the result is True.
    ''' </summary>
    Private Function OrderByContains(ByVal tableName As ACTData.ACTTableName) As Boolean
        Try
            ' Sort keys are read in their sort order, and the first key that does not match ends
            ' the loop.
            For Each gridExsortkey As Janus.Windows.GridEX.GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                Select Case tableName
                    Case ACTData.ACTTableName.ContactsTable
                        If Not gridExsortkey.Column.DataMember.ToUpper.StartsWith("CONTACT ") Then
                            Return False
                        End If
                    Case ACTData.ACTTableName.CompaniesTable
                        If Not gridExsortkey.Column.DataMember.ToUpper.StartsWith("COMPANY ") Then
                            Return False
                        End If
                    Case ACTData.ACTTableName.GroupsTable
                        If Not gridExsortkey.Column.DataMember.ToUpper.StartsWith("GROUP ") Then
                            Return False
                        End If
                    Case ACTData.ACTTableName.opportunity
                        If Not gridExsortkey.Column.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                            Return False
                        End If
                End Select
            Next
            ' This is reached only when no key failed the prefix test.
            Return True
        Catch ex As Exception
            ' After logging, the function falls off its end and returns the Boolean default,
            ' False.
            LogError.Write(ex, "GetSortStringFromGridExContains")
        End Try
    End Function


    ''' <summary>
    ''' Builds an ORDER BY clause from the grid's sort keys for columns of a related (parent) table.
    ''' It gives up with an empty string as soon as any key belongs to EntityName or to one of the
    ''' standard CONTACT, COMPANY, GROUP or OPPORTUNITY tables. These prefix tests are
    ''' case-sensitive, unlike the ones in OrderByContains.
    ''' </summary>
    Private ReadOnly Property SQLSortStringfromGridExforParent(ByVal EntityName As String) As String

        Get
            Try
                Dim SortstringString As String = String.Empty

                ' With no sort key collection, or an empty one, no ORDER BY is produced.
                If Not Me.usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing Then
                    If Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then Return SortstringString
                    For Each gridExsortkey As Janus.Windows.GridEX.GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                        ' A key from the entity or a standard table makes the whole clause empty.
                        ' This holds even when that key's column is hidden, because the visibility
                        ' check comes only after this test.
                        If Not gridExsortkey.Column.DataMember.StartsWith(EntityName + " ") And Not gridExsortkey.Column.DataMember.StartsWith("CONTACT ") And Not gridExsortkey.Column.DataMember.StartsWith("COMPANY ") And Not gridExsortkey.Column.DataMember.StartsWith("GROUP ") And Not gridExsortkey.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                            ' Hidden sort columns of the parent table are left out of the clause
                            ' but do not cancel it.
                            If gridExsortkey.Column.Visible Then
                                Dim strColumn As String = gridExsortkey.Column.DataMember
                                ' Each term is the bracketed DataMember followed by ASC or DESC,
                                ' with a comma before every term after the first. For "PRODUCT
                                ' Name" ascending and then "PRODUCT Price" descending, the result
                                ' is " [PRODUCT Name]  ASC ,  [PRODUCT Price]  DESC ". The extra
                                ' spaces do not change the SQL.
                                SortstringString = SortstringString & IIf(SortstringString <> String.Empty, ", " & " " & "[" & strColumn & "]" & " " & IIf(gridExsortkey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " " & "ASC ", " " & "DESC "), " " & "[" & strColumn & "]" & " " & IIf(gridExsortkey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, " " & "ASC ", " " & "DESC ")).ToString
                            End If
                        Else
                            Return String.Empty
                        End If
                    Next
                End If
                ' The prefix is added only when at least one term was collected, so all-hidden
                ' keys still yield an empty string.
                Return IIf(SortstringString = String.Empty, String.Empty, "ORDER BY " + SortstringString)
            Catch ex As Exception
                LogError.Write(ex, "SQLSortStringfromGridEx")
            End Try
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the table prefix of the first visible column that is not from TableName or from any
    ''' of the six standard tables. For the column "PRODUCT Name", the result is "PRODUCT". Columns
    ''' are taken in collection order, not display order.
    ''' </summary>
    Private ReadOnly Property ParentTableFieldVisible(ByVal TableName As String) As String
        Get
            Try
                For Each column As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If column.Visible Then
                        ' The test is case-sensitive, and And evaluates every StartsWith call
                        ' rather than stopping early.
                        If Not column.DataMember.StartsWith(TableName + " ") And Not column.DataMember.StartsWith("CONTACT ") And Not column.DataMember.StartsWith("COMPANY ") And Not column.DataMember.StartsWith("GROUP ") And Not column.DataMember.StartsWith("OPPORTUNITY ") And Not column.DataMember.StartsWith("NOTE ") And Not column.DataMember.StartsWith("HISTORY ") Then
                            ' A DataMember with no space makes IndexOf return -1. Substring then
                            ' throws, and the handler below logs it and returns an empty string.
                            Return column.DataMember.Substring(0, column.DataMember.ToString.IndexOf(" "))
                        End If
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "isParentTableFieldVisible")
            End Try
            ' An empty string means that no visible column came from an unlisted table.
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' True when at least one visible column's DataMember starts with strEntityName plus a space,
    ''' compared without regard to case.
    ''' </summary>
    Private ReadOnly Property isACTTableFieldVisible(ByVal strEntityName As String) As Boolean
        Get
            Try
                For Each column As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If column.Visible Then
                        If column.DataMember.ToUpper.StartsWith(strEntityName.ToUpper + " ") Then
                            Return True
                        End If
                    End If
                Next
            Catch ex As Exception
                LogError.Write(ex, "isACTTableFieldVisible")
            End Try
            Return False
        End Get
    End Property


#End Region

    ''' <summary>
    ''' True only when the host is a custom entity and every visible column is a plain field of that
    ''' entity. Columns from other tables, DataFile-typed fields, and the note-text and
    ''' history-details columns all make it False. A host with no visible columns gives True.
    ''' </summary>
    Private ReadOnly Property isEntityFieldsOnly As Boolean
        Get
            Try
                If Not Me.HostTableName = ACTData.ACTTableName.CustomEntityTable Then Return False
                For Each column As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If column.Visible Then
                        ' The prefix check comes first, so a visible column from any other table
                        ' fails before its Tag is examined.
                        If Not column.DataMember.ToUpper.StartsWith(EntityName.ToUpper + " ") Then Return False
                        ' A column with no Tag, or with a Tag of a type not listed here, passes
                        ' the test.
                        If Not column.Tag Is Nothing Then
                            If TypeOf column.Tag Is CustomEntityFieldDescriptor Then
                                If CType(column.Tag, CustomEntityFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                            ElseIf TypeOf column.Tag Is ActivityFieldDescriptor Then
                                If CType(column.Tag, ActivityFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                            ElseIf TypeOf column.Tag Is ContactFieldDescriptor Then
                                If CType(column.Tag, ContactFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                            ElseIf TypeOf column.Tag Is CompanyFieldDescriptor Then
                                If CType(column.Tag, CompanyFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                            ElseIf TypeOf column.Tag Is GroupFieldDescriptor Then
                                If CType(column.Tag, GroupFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                            ElseIf TypeOf column.Tag Is OpportunityFieldDescriptor Then
                                If CType(column.Tag, OpportunityFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                            ElseIf TypeOf column.Tag Is NoteFieldDescriptor Then
                                If CType(column.Tag, NoteFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                                ' The note body column is rejected even when its field type is not
                                ' DataFile.
                                If column.DataMember = "NOTE NOTE" Then Return False
                            ElseIf TypeOf column.Tag Is HistoryFieldDescriptor Then
                                If CType(column.Tag, HistoryFieldDescriptor).ACTFieldType = Database.FieldDataType.DataFile Then
                                    Return False
                                End If
                                ' The history details column is likewise rejected on its name
                                ' alone.
                                If column.DataMember = "HISTORY DETAILS" Then Return False
                            End If
                        End If
                    End If
                Next
                ' Every visible column passed the checks.
                Return True
            Catch ex As Exception
                LogError.Write(ex, "isEntityFieldsOnly")
            End Try
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds a comma-separated SELECT list of "expression AS [DataMember]" items for one table. It
    ''' draws on three sources in a fixed order: the visible chart's series members, then the
    ''' visible pivot's fields, then the visible grid columns in display order. Duplicates are
    ''' skipped by a case-insensitive Contains test on the whole item. If an exception occurs, the
    ''' items gathered so far are returned.
    ''' </summary>
    Private ReadOnly Property GetSelectStringfromGridEx(ByVal TableName As String) As String
        Get
            ' The name is uppercased once so that the Contains and StartsWith checks below compare
            ' uppercase with uppercase. For example, "widget" becomes "WIDGET" and matches the
            ' column "WIDGET Name".
            TableName = TableName.ToUpper
            Dim strSelect As String = String.Empty
            Try
                ' Chart members are converted with CustomEntityTable as the host and without a
                ' column Tag, unlike the grid columns further down.
                If Not Me.usrChartGeneric Is Nothing Then
                    If Me.usrChartGeneric.Visible Then
                        'Add arguements
                        For Each serie As DevExpress.XtraCharts.Series In Me.usrChartGeneric.ChartControl1.Series
                            If serie.ArgumentDataMember <> String.Empty Then
                                Dim ConvertedMember As String = SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CustomEntityTable, EntityName, serie.ArgumentDataMember, , , EntityManager)
                                Dim strChartSelect As String = ConvertedMember + " AS [" + serie.ArgumentDataMember + "]"
                                If ConvertedMember <> String.Empty Then
                                    If Not strSelect.ToUpper.Contains(strChartSelect.ToUpper) Then
                                        ' Only chart items whose final SELECT text mentions the
                                        ' table name are kept. The check runs on the whole item,
                                        ' including the alias.
                                        If strChartSelect.ToString.ToUpper.Contains(TableName) Then
                                            strSelect = strSelect + IIf(strSelect = String.Empty, "", ", ").ToString + strChartSelect
                                        End If
                                    End If
                                End If
                            End If
                            Dim str As String
                            ' Each series can have several value members, and each one goes
                            ' through the same conversion, duplicate test and table filter as the
                            ' argument member.
                            For Each str In CType(serie, DevExpress.XtraCharts.SeriesBase).ValueDataMembers
                                If str <> String.Empty Then
                                    Dim ConvertedMember As String = SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CustomEntityTable, EntityName, str, , , EntityManager)
                                    Dim strChartSelect As String = ConvertedMember + " AS [" + str + "]"
                                    If ConvertedMember <> String.Empty Then
                                        If Not strSelect.ToUpper.Contains(strChartSelect.ToUpper) Then

                                            If strChartSelect.ToString.ToUpper.Contains(TableName) Then
                                                strSelect = strSelect + IIf(strSelect = String.Empty, "", ", ").ToString + strChartSelect
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If
                ' Pivot fields are added without the table-name filter used for chart members, so
                ' every convertible pivot field is included.
                If Not Me.usrPivotGeneric Is Nothing Then
                    If Me.usrPivotGeneric.Visible Then
                        'Add arguements
                        For Each field As PivotGridField In Me.usrPivotGeneric.PivotGridControl1.Fields
                            If field.FieldName <> String.Empty Then
                                Dim ConvertedMember As String = SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.CustomEntityTable, EntityName, field.FieldName, , , EntityManager)
                                Dim strPivotSelect As String = ConvertedMember + " AS [" + field.FieldName + "]"
                                If ConvertedMember <> String.Empty Then
                                    If Not strSelect.ToUpper.Contains(strPivotSelect.ToUpper) Then
                                        ' The comma goes in only when the list already has an
                                        ' item.
                                        strSelect = strSelect + IIf(strSelect = String.Empty, "", ", ").ToString + strPivotSelect
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
                Dim i As Integer
                ' GetColumnInPosition walks the columns in their on-screen order, so the SELECT
                ' items follow the grid layout.
                For i = 0 To Me.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                    Dim DGC As Janus.Windows.GridEX.GridEXColumn
                    DGC = Me.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(i)
                    If DGC.Visible Then
                        If Not DGC.Tag Is Nothing Then
                            ' Columns need a Tag, because the conversion below receives it
                            ' together with HostTableName.
                            If DGC.DataMember.ToUpper.StartsWith(TableName + " ") Then
                                Dim strGridSelect As String = SQL.ConvertDataMemberForOLEDB2(HostTableName, EntityName, DGC.DataMember, DGC.Tag, , EntityManager)
                                If strGridSelect <> String.Empty Then
                                    Dim strColumn As String = strGridSelect + " AS [" + DGC.DataMember + "]"
                                    ' The three contact-list variants are compared as the single
                                    ' contact column. If "[CONTACT].[CONTACT] AS [CONTACT
                                    ' CONTACT]" is already in the list, these columns are skipped.
                                    If DGC.DataMember = "CONTACT Contacts - All" Or DGC.DataMember = "CONTACT Contacts - No Users" Or DGC.DataMember = "CONTACT Contacts - User Only" Then
                                        strColumn = "[CONTACT].[CONTACT] AS [CONTACT CONTACT]"
                                    End If
                                    ' The appended text is always the converted expression with
                                    ' the column's own DataMember alias, even for the contact-list
                                    ' variants.
                                    If Not strSelect.ToUpper.Contains(strColumn.ToUpper) Then strSelect = strSelect + IIf(strSelect = String.Empty, "", ", ").ToString + strGridSelect + " AS [" + DGC.DataMember + "]"
                                End If
                            End If
                        End If
                    End If
                Next
                ' An empty string is returned when nothing visible belongs to the table.
                Return strSelect
            Catch ex As Exception
                LogError.Write(ex, "GetSelectStringfromGridEx:TableName")
            End Try
            ' This is reached after a logged exception and returns whatever was built before the
            ' failure.
            Return strSelect
        End Get
    End Property

    ''' <summary>
    ''' Delegates to GetSelectGroupbyStringfromGridEx with False, so the SELECT list and the GROUP
    ''' BY list come from one routine that differs only by that flag.
    ''' </summary>
    Private ReadOnly Property GetSelectStringfromGridEx(ByVal CurrentHostTableName As ACTData.ACTTableName, ByVal JoinTableName As String) As String
        Get
            Return GetSelectGroupbyStringfromGridEx(CurrentHostTableName, JoinTableName, False)
        End Get
    End Property

    ''' <summary>
    ''' This is the same call with True, which keeps the grouping columns in step with the selected
    ''' columns.
    ''' </summary>
    Private ReadOnly Property GetGroupByStringfromGridEx(ByVal CurrentHostTableName As ACTData.ACTTableName, ByVal JoinTableName As String) As String
        Get
            Return GetSelectGroupbyStringfromGridEx(CurrentHostTableName, JoinTableName, True)
        End Get
    End Property

End Class
