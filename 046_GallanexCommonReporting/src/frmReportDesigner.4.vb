' Handles the report designer's query-builder events and loads the table list that the builder
' offers. Adding a table can bring in a bridge-table join. Links drawn from the metadata tree are
' vetoed or confirmed by their target column. Plain-text SQL changes are mirrored into
' SyntaxEditorControl1, and UpdateQueryUI sends edits back into QueryBuilder1. A context menu
' edits one entry of the delimited Report.ReportDataSet string.
' FillMetadataContainer_queryBuilderTables fills queryBuilderTables from ACT_COLUMNS and the
' form's dtACT_COLUMNS table, hiding system views unless chkSystemTables is checked.
Imports System.IO.Stream
Imports System.Text.UnicodeEncoding
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Forms
Imports DevExpress.XtraReports.UserDesigner.DataSources
Imports DevExpress.XtraReports.UserDesigner.XRDesignPanel
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Imports Gallanex.ReportDesigner
Imports Gallanex.FilterEditor

Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.View
Imports System.Media
Imports Microsoft.Office.Interop
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TaskbarClock
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Gallanex.Common.Utilities
Imports ReportWriterMessages.Frm
Imports Gallanex.Common.Utilities.GridEX
Imports System.Linq
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports Gallanex.Interfaces

Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm


    'Query builder tables (ADO.net data)

#Region "Query Builder Events"
    ''' <summary>
    ''' Acts only when exactly one database object is already in the query. That object is
    ''' TableName2 and the one being dropped is TableName1. Example: with CONTACT in the query,
    ''' dropping GROUP makes the code look for a table named CONTACT_GROUP.
    ''' </summary>
    Private Sub queryBuilder1_DiagramObjectAdding(ByVal fromObject As ActiveDatabaseSoftware.ActiveQueryBuilder.SQLFromSource, ByVal pos As System.Drawing.Point, ByRef abort As Boolean)
        Try
            ' With zero objects, or two or more, there is no single pair to test, so the normal
            ' add goes ahead untouched.
            If QueryBuilder1.QueryStatistics.UsedDatabaseObjects.Count <> 1 Then Exit Sub

            Dim TableName1 As String = fromObject.MetadataObject.NameStr
            Dim TableName2 As String = QueryBuilder1.QueryStatistics.UsedDatabaseObjects.Item(0).MetadataObject.NameStr

            Dim bridgeTableName As String = TableName2 & "_" & TableName1

            ' A bridge is found only by the name existing table + "_" + new table; the reverse
            ' order, such as GROUP_CONTACT, is not checked.
            If TableExistsInDatabase(Report.CurrentConnectionString, bridgeTableName) Then
                If MessageBox.Show("A bridge table was found between " & TableName2 & " and " & TableName1 & "." & vbCr & vbCr & "Do you want to add the brdige table into this query?", "report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                    ' Assigning SQL replaces the whole query. The join expects a key column named
                    ' table name plus "ID" in each table and in the bridge, e.g. CONTACT RIGHT
                    ' JOIN CONTACT_GROUP ON CONTACT.CONTACTID = CONTACT_GROUP.CONTACTID INNER JOIN
                    ' GROUP ON CONTACT_GROUP.GROUPID = GROUP.GROUPID.
                    QueryBuilder1.SQL = "SELECT * FROM " & TableName2 & " RIGHT JOIN   " & bridgeTableName & " ON " & _
                        TableName2 & "." & TableName2 & "ID = " & bridgeTableName & "." & TableName2 & "ID   " & _
                        "INNER JOIN   " & TableName1 & " ON " & bridgeTableName & "." & TableName1 & "ID = " & TableName1 & "." & TableName1 & "ID"

                    ' The editor is refreshed from plainTextSQLBuilder1. Setting abort then
                    ' cancels the original drop, because the new query already holds the dropped
                    ' table.
                    SyntaxEditorControl1.Text = plainTextSQLBuilder1.SQL
                    abort = True
                End If

                ' If the user answers No, abort stays False and the table is added alone, without
                ' the bridge.
                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DiagramObjectAdding")
        End Try
    End Sub
    ''' <summary>
    ''' Runs before a join link is created, and only when the builder's active control is the
    ''' metadata tree; links started anywhere else pass through unchanged. The decision rests on an
    ''' exact match of the target field's NameStr.
    ''' </summary>
    Private Sub queryBuilder1_LinkCreating(sender As QueryBuilder, unionSubQuery As UnionSubQuery, fromDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, fromField As MetadataField, toDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, toField As MetadataField, correspondingMetadataRelation As MetadataRelation, ByRef abort As Boolean)

        Try
            'Do not allow relationships from the tree or diagram with the following columns
            If Not TypeOf sender.ActiveControl Is MetadataTree Then Exit Sub

            ' Audit, privacy, entity and list-layout columns are refused silently, without a
            ' prompt.
            Select Case toField.NameStr
                Case "CREATE_DATE"
                    abort = True
                Case "EDIT_DATE"
                    abort = True
                Case "IS_PRIVATE"
                    abort = True
                Case "PRIVATE"
                    abort = True
                Case "IS_PRIVATE"
                    abort = True
                Case "LAST_EDITED_BY"
                    abort = True
                Case "RECORD_CREATOR"
                    abort = True
                Case "RECORD_MANAGER"
                    abort = True
                Case "ChildEntityID"
                    abort = True
                Case "ChildEntityName"
                    abort = True
                Case "ColorInList"
                    abort = True
                Case "PositionInList"
                    abort = True
                Case "Completed"
                    abort = True
                Case "ParentEntityID"
                    ' ParentEntityID is handled the same way as any unlisted field: the user is
                    ' asked to confirm. The text shown looks like 'Contact.CONTACTID =
                    ' Group.CONTACTID'.
                    Dim SQLText As String = "'" & fromDatasource.NameInQuery & "." & fromField.NameStr & " =  " & toDatasource.NameInQuery & "." & toField.NameStr & "'"

                    ' Button2 (No) is the default, so pressing Enter refuses the link.
                    If MessageBox.Show("Add relationship " & SQLText & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        abort = True
                    End If

                Case "ParentEntityName"
                    abort = True

                Case Else
                    Dim SQLText As String = "'" & fromDatasource.NameInQuery & "." & fromField.NameStr & " =  " & toDatasource.NameInQuery & "." & toField.NameStr & "'"

                    If MessageBox.Show("Add relationship " & SQLText & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        abort = True
                    End If
            End Select

        Catch ex As Exception
            LogError.Write(ex, "LinkOptions_Updated")
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the syntax editor in step with the plain-text SQL builder each time its SQL changes.
    ''' </summary>
    Private Sub plainTextSQLBuilder1_SQLUpdated(sender As Object, e As System.EventArgs) Handles plainTextSQLBuilder1.SQLUpdated
        Try
            Cursor.Current = Cursors.WaitCursor

            SyntaxEditorControl1.Text = plainTextSQLBuilder1.SQL


            ' Syntax colouring runs only for text shorter than 1000 characters; longer queries are
            ' left uncoloured.
            If SyntaxEditorControl1.Text.Length < 1000 Then SyntaxEditorControl1.ColorAllLines()

            ' Flags the editor text as modified after it has been overwritten.
            SyntaxEditorControl1.Modified = True

        Catch ex As Exception
            LogError.Write(ex, "plainTextSQLBuilder1_SQLUpdated")
        End Try
    End Sub
    ''' <summary>
    ''' Sends the editor text back into QueryBuilder1. Returns True on success. If assigning the SQL
    ''' throws, a "Parsing error" warning is shown and False is returned. Focus and DoEvents come
    ''' first so that pending editor input is processed before the text is read.
    ''' </summary>
    Private Function UpdateQueryUI() As Boolean
        Try
            SyntaxEditorControl1.Focus()
            Application.DoEvents()

            Dim GridEXText As String
            GridEXText = SyntaxEditorControl1.Text
            ' Line feeds become spaces, while carriage returns are kept. The comparison below
            ' ignores case, so an edit that changes only letter case neither reparses the query
            ' nor marks the report changed.
            GridEXText = GridEXText.Replace(vbLf, " ")   'Replace line feed


            If QueryBuilder1.SQL.ToUpper <> GridEXText.ToUpper Then

                QueryBuilder1.SQL = GridEXText
                ' The report is marked changed only when the query text really differs.
                DesignPanel.ReportState = ReportState.Changed

            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Parsing error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return False

    End Function
    Private Function UpdateTableUI() As Boolean
        Try

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Parsing error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Adds "Extended Properties" only when the control is a data-source control whose owner is a
    ''' DataSourceObject. The owner travels in Tag to MenuExtenededProperties_Click.
    ''' </summary>
    Private Sub queryBuilderTables_ValidateContextMenu(control As System.Windows.Forms.Control, owner As ActiveDatabaseSoftware.ActiveQueryBuilder.ControlOwner, menu As System.Windows.Forms.ContextMenu)
        Try
            'Datasource properties
            If TypeOf control Is DataSourceControl AndAlso TypeOf owner Is DataSourceObject Then
                ' add the "Extended Properties" menu item
                Dim m As MenuItem = menu.MenuItems.Add("Extended Properties", AddressOf MenuExtenededProperties_Click)
                ' set the owner object as the Tag property of this menu item
                m.Tag = owner

                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "queryBuilderTables_ValidateContextMenu")
        End Try
    End Sub
    ''' <summary>
    ''' Report.ReportDataSet holds TableInfoClass strings joined by delimiterTable. This finds the
    ''' entry for the clicked data source and shows frmExtendedProperties for it. On OK, the string
    ''' is rebuilt in its original order with the edited entry put in.
    ''' </summary>
    Private Sub MenuExtenededProperties_Click(sender As Object, e As EventArgs)
        Try
            Dim mi As MenuItem = DirectCast(sender, MenuItem)
            Dim DSO As DataSourceObject = DirectCast(mi.Tag, DataSourceObject)

            ' CChar keeps only the first character of delimiterTable, so splitting uses a
            ' single-character delimiter.
            Dim SplitReportDataset() As String = Report.ReportDataSet.Split(CChar(TableInfoClass.delimiterTable))
            Dim objTableInfoClass As TableInfoClass = Nothing

            For i = 0 To SplitReportDataset.Length - 1
                Dim t As New TableInfoClass(SplitReportDataset(i))

                ' The lookup ignores case and compares against the alias, else the TableName.
                If IIf(t.AliasName = String.Empty, t.TableName, t.AliasName).ToUpper = DSO.DataSourceName.ToUpper Then
                    objTableInfoClass = t
                    Exit For
                End If
            Next

            ' If no entry matches the data source name, no dialog opens and ReportDataSet stays
            ' unchanged.
            If Not objTableInfoClass Is Nothing Then
                Dim f As New frmExtendedProperties(objTableInfoClass)

                If f.ShowDialog = DialogResult.OK Then
                    Dim newReportDataSet As String = String.Empty

                    'Now rebuild the Extended Dataset with the user selected information
                    For i = 0 To SplitReportDataset.Length - 1
                        objTableInfoClass = New TableInfoClass(SplitReportDataset(i))

                        ' Every entry matching the name is replaced with the selected object,
                        ' whereas the lookup above stopped at the first match.
                        If IIf(objTableInfoClass.AliasName = String.Empty, objTableInfoClass.TableName, objTableInfoClass.AliasName).ToUpper = DSO.DataSourceName.ToUpper Then
                            ' A delimiter goes before every entry except the first. Entries A, B,
                            ' C with B edited give A, delimiter, B', delimiter, C, with no leading
                            ' or trailing delimiter.
                            newReportDataSet += IIf(newReportDataSet = String.Empty, "", TableInfoClass.delimiterTable) + CType(f.SelectedObject, TableInfoClass).getTableInfoString

                        Else
                            newReportDataSet += IIf(newReportDataSet = String.Empty, "", TableInfoClass.delimiterTable) + objTableInfoClass.getTableInfoString
                        End If
                    Next

                    ' Entries that were not edited are written back through getTableInfoString, so
                    ' they are serialized again rather than copied from the original split text.
                    Report.ReportDataSet = newReportDataSet
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "queryBuilderTables_ValidateContextMenu")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the tables in queryBuilderTables. Each distinct PROVIDER_VIEWNAME becomes a table
    ''' in "ACTTables"/"ACTDB", with fields taken from the DISPLAYNAME values in dtACT_COLUMNS. The
    ''' container is cleared first, so calling this again does not duplicate tables.
    ''' </summary>
    Sub FillMetadataContainer_queryBuilderTables()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim oleDB As MetadataObject

            queryBuilderTables.MetadataContainer.Clear()
            Dim dtACT_TABLES As New DataTable("PROVIDER_VIEWNAME")

            dtACT_TABLES = GetDataTable(Report.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")

            For Each dr As DataRow In dtACT_TABLES.Rows
                ' The upper-cased name is used both as the table name and in the dtACT_COLUMNS
                ' filter.
                Dim strTableName As String = dr("PROVIDER_VIEWNAME").ToString.ToUpper

                ' When system tables are shown, every view is added with only its own columns and
                ' no extra key fields.
                If chkSystemTables.Checked Then
                    'Add all tables
                    oleDB = queryBuilderTables.MetadataContainer.AddTable("ACTTables", strTableName, False, "ACTDB")

                    For Each drFields As DataRow In dtACT_COLUMNS.Select("(PROVIDER_VIEWNAME = '" & strTableName & "')")
                        oleDB.Fields.AddField(drFields("DISPLAYNAME"))
                    Next

                Else
                    'Only add non-system tables

                    If strTableName = "ACCESSOR" Then
                    ElseIf strTableName = "ACT_COLUMNS" Then
                    ElseIf strTableName = "ACT_DATABASE_CONFIG" Then
                    ElseIf strTableName = "ACT_FOREIGN_KEYS" Then
                    ElseIf strTableName = "ACT_LOCALSTRING" Then
                    ElseIf strTableName = "ACT_PRIMARY_KEYS" Then
                    ElseIf strTableName = "ACT_TABLES" Then
                    ElseIf strTableName.StartsWith("CONTACT_") Then
                    ElseIf strTableName.StartsWith("COMPANY_") Then
                    ElseIf strTableName.StartsWith("GROUP_") Then
                    ElseIf strTableName.StartsWith("OPPORTUNITY_") Then
                    ElseIf strTableName = "SYNC_DATABASE" Then
                    ElseIf strTableName = "SYNC_DBMAP_INFORMATION" Then
                    ElseIf strTableName = "SYNC_DBMAP_INFORMATION_HISTORY" Then
                    ElseIf strTableName = "SYNC_DBMAP_SESSION" Then
                    ElseIf strTableName = "SYNC_LOG_ADD" Then
                    ElseIf strTableName = "SYNC_LOG_DELETE" Then
                    ElseIf strTableName = "SYNC_LOG_EXCEPTION" Then
                    ElseIf strTableName = "SYNC_LOG_FILE" Then
                    ElseIf strTableName = "SYNC_LOG_UPDATE" Then
                    ElseIf strTableName = "SYNC_SUBSCRIPTION" Then
                    ElseIf strTableName = "SYNCSET" Then
                    ElseIf strTableName = "SYNCSET_ACCESSOR" Then
                    ElseIf strTableName = "ACTIVITY_TYPE" Then
                    ElseIf strTableName = "TOOLKITEXTENDED_ACTV" Then
                    ElseIf strTableName = "GALLANEX_RELATION" Then
                    ElseIf strTableName = "HISTORY_TYPE" Then
                    ElseIf strTableName = "LOGON_HISTORY" Then
                    ElseIf strTableName = "MY_RECORD_CONTACT" Then
                    ElseIf strTableName = "PICKLIST" Then
                    ElseIf strTableName = "PICKLIST_ITEM" Then
                    ElseIf strTableName = "PROCESS" Then
                    ElseIf strTableName = "STAGE" Then
                    ElseIf strTableName = "PRODUCT" Then
                    ElseIf strTableName = "RESOURCE" Then
                    ElseIf strTableName = "SECONDARY_CONTACT" Then
                    ElseIf strTableName = "TEAM" Then
                    ElseIf strTableName = "TEAM_USER" Then
                    ElseIf strTableName = "USER" Then


                    Else
                        ' Reached only when none of the exclusions above match. Those exclusions
                        ' drop the listed system and support views, plus any name starting with
                        ' CONTACT_, COMPANY_, GROUP_ or OPPORTUNITY_.
                        oleDB = queryBuilderTables.MetadataContainer.AddTable("ACTTables", strTableName, False, "ACTDB")

                        For Each drFields As DataRow In dtACT_COLUMNS.Select("(PROVIDER_VIEWNAME = '" & strTableName & "')")
                            oleDB.Fields.AddField(drFields("DISPLAYNAME"))
                        Next

                        'Add relationships
                        oleDB.Fields.AddField("CONTACTID")
                        ' With CONTACTID, these key fields are added to each non-system table
                        ' whatever its own columns are, so links to contact, company, group and
                        ' opportunity can be drawn.
                        oleDB.Fields.AddField("COMPANYID")
                        oleDB.Fields.AddField("GROUPID")
                        oleDB.Fields.AddField("OPPORTUNITYID")

                    End If
                End If
            Next

        Catch ex As OleDb.OleDbException
            ' On an OLE DB failure, the failing query is shown in frmErrorACTOLEDB, and answering
            ' Yes passes it to SendEmailviaOutLookSQL. Any other exception is only logged.
            Dim f As New frmErrorACTOLEDB(ex, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")
            If f.ShowDialog(Me.FindForm()) = Windows.Forms.DialogResult.Yes Then SendEmailviaOutLookSQL(ex, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME")
        Catch ex As Exception
            LogError.Write(ex, "qbMetadataLoaded")
        End Try
    End Sub

#End Region





    Private Sub queryBuilderTables_DatasourceFieldAdding(sender As QueryBuilder, unionSubQuery As UnionSubQuery, datasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, field As MetadataField, ByRef abort As Boolean)
        Try

        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
        End Try
    End Sub


End Class
