' Both routines rebuild the query builder's table list from the ACT_COLUMNS catalog table. First
' every catalog row is cached in the form's dtACT_COLUMNS field. Then the distinct
' PROVIDER_VIEWNAME values are read, and each one becomes a metadata table whose fields are the
' FUNCTIONCOLUMN values of its catalog rows. The connection string comes from Report when set,
' otherwise from HostFramework, otherwise from the form itself. A failure in either catalog query
' is logged and the build goes on with whatever was loaded, while an OleDbException about the
' missing PRC_CLR_GET_ACTIVITIES procedure offers a repair.
Imports System.Data.OleDb

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Data

Partial Public Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists no tables in QuickBooksMode. When a Report is set, it skips a fixed set of system,
    ''' sync and lookup views and registers the rest with "ACTTables" and "ACTDB" in place of the
    ''' empty strings used elsewhere.
    ''' </summary>
    Public Sub xxxFillMetadataContainer_queryBuilderTables()
        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Clearing first means a repeated call rebuilds the list rather than adding each table
            ' a second time.
            Me.QueryBuilder1.MetadataContainer.Clear()

            ' If this query fails the error is only logged, and dtACT_COLUMNS keeps whatever it
            ' held before, so the field lists below are built from that earlier data.
            Try
                ' Connection precedence is Report, then HostFramework, then the form's own
                ' CurrentConnectionString; both catalog queries use the same order so they read
                ' from one database.
                If Not Report Is Nothing Then
                    Me.dtACT_COLUMNS = GetDataTable(Report.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
                ElseIf Not HostFramework Is Nothing Then
                    Me.dtACT_COLUMNS = GetDataTable(HostFramework.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
                Else
                    Me.dtACT_COLUMNS = GetDataTable(Me.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
                End If
            Catch ex As Exception
                LogError.Write(ex, "qbMetadataLoaded Data.GetDataTable")
            End Try

            ' Starts as an empty table, so a failed or skipped query leaves the loop below with no
            ' rows and no tables are added.
            Dim dtACT_TABLES As New DataTable("PROVIDER_VIEWNAME")
            Try
                ' In QuickBooksMode nothing is queried, so dtACT_TABLES stays empty and the
                ' container is left cleared.
                If QuickBooksMode Then


                Else
                    If Not Report Is Nothing Then
                        dtACT_TABLES = GetDataTable(Report.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
                    ElseIf Not HostFramework Is Nothing Then
                        dtACT_TABLES = GetDataTable(HostFramework.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
                    Else
                        dtACT_TABLES = GetDataTable(Me.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "qbMetadataLoaded Data.GetDataTable:2")
            End Try


            ' One metadata table is added per distinct view name, in the order set by the query's
            ' ORDER BY.
            For Each dr As DataRow In dtACT_TABLES.Rows
                ' Upper-cased so the name comparisons below, written in capitals, match whatever
                ' case the catalog stores.
                Dim sPROVIDER_VIEWNAME As String = dr("PROVIDER_VIEWNAME").ToString.ToUpper

                ' Without a Report, every view is added with only its catalog columns and no extra
                ' ID fields.
                If Me.Report Is Nothing Then
                    Dim mdObj As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject
                    mdObj = Me.QueryBuilder1.MetadataContainer.AddTable("", sPROVIDER_VIEWNAME, False, "")

                    ' Single quotes are doubled so the name is a valid filter literal, e.g. a view
                    ' ACCT'S gives (PROVIDER_VIEWNAME = 'ACCT''S'). Since the name was
                    ' upper-cased, the match relies on DataTable.Select ignoring case, its default
                    ' unless CaseSensitive is set.
                    Dim drACT_COLUMNS() As DataRow = dtACT_COLUMNS.Select("(PROVIDER_VIEWNAME = '" & sPROVIDER_VIEWNAME.Replace("'", "''") & "')")
                    For Each dr2 As DataRow In drACT_COLUMNS
                        ' Each catalog row contributes one field, so a view with three rows in
                        ' ACT_COLUMNS gets three fields.
                        mdObj.Fields.AddField(dr2("FUNCTIONCOLUMN"))
                    Next

                Else
                    ' These empty branches exclude the listed views: a name equal to any of them
                    ' adds nothing to the container.
                    If sPROVIDER_VIEWNAME = "ACCESSOR" Then

                    ElseIf sPROVIDER_VIEWNAME = "ACT_COLUMNS" Then

                    ElseIf sPROVIDER_VIEWNAME = "ACT_DATABASE_CONFIG" Then

                    ElseIf sPROVIDER_VIEWNAME = "ACT_FOREIGN_KEYS" Then

                    ElseIf sPROVIDER_VIEWNAME = "ACT_LOCALSTRING" Then

                    ElseIf sPROVIDER_VIEWNAME = "ACT_PRIMARY_KEYS" Then

                    ElseIf sPROVIDER_VIEWNAME = "ACT_TABLES" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_DATABASE" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_DBMAP_INFORMATION" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_DBMAP_INFORMATION_HISTORY" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_DBMAP_SESSION" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_LOG_ADD" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_LOG_DELETE" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_LOG_EXCEPTION" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_LOG_FILE" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_LOG_UPDATE" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNC_SUBSCRIPTION" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNCSET" Then

                    ElseIf sPROVIDER_VIEWNAME = "SYNCSET_ACCESSOR" Then

                    ElseIf sPROVIDER_VIEWNAME = "ACTIVITY_TYPE" Then


                    ElseIf sPROVIDER_VIEWNAME = "TOOLKITEXTENDED_ACTV" Then


                    ElseIf sPROVIDER_VIEWNAME = "GALLANEX_RELATION" Then

                    ElseIf sPROVIDER_VIEWNAME = "HISTORY_TYPE" Then

                    ElseIf sPROVIDER_VIEWNAME = "LOGON_HISTORY" Then

                    ElseIf sPROVIDER_VIEWNAME = "MY_RECORD_CONTACT" Then

                    ElseIf sPROVIDER_VIEWNAME = "MY_RECORD" Then

                    ElseIf sPROVIDER_VIEWNAME = "PICKLIST" Then

                    ElseIf sPROVIDER_VIEWNAME = "PICKLIST_ITEM" Then

                    ElseIf sPROVIDER_VIEWNAME = "PROCESS" Then

                    ElseIf sPROVIDER_VIEWNAME = "STAGE" Then

                    ElseIf sPROVIDER_VIEWNAME = "PRODUCT" Then

                    ElseIf sPROVIDER_VIEWNAME = "PRODUCT_SERVICE" Then

                    ElseIf sPROVIDER_VIEWNAME = "RESOURCE" Then

                    ElseIf sPROVIDER_VIEWNAME = "SECONDARY_CONTACT" Then

                    ElseIf sPROVIDER_VIEWNAME = "TEAM" Then

                    ElseIf sPROVIDER_VIEWNAME = "TEAM_USER" Then

                    ElseIf sPROVIDER_VIEWNAME = "USER" Then
                    Else
                        Dim mdObj As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject
                        ' Only views not named in the exclusion list above reach this point.
                        mdObj = Me.QueryBuilder1.MetadataContainer.AddTable("ACTTables", sPROVIDER_VIEWNAME, False, "ACTDB")

                        Dim drACT_COLUMNS() As DataRow = dtACT_COLUMNS.Select("(PROVIDER_VIEWNAME = '" & sPROVIDER_VIEWNAME.Replace("'", "''") & "')")
                        For Each dr2 As DataRow In drACT_COLUMNS
                            mdObj.Fields.AddField(dr2("FUNCTIONCOLUMN"))
                        Next
                        ' Appended after the catalog columns for every view added while a Report
                        ' is set.
                        mdObj.Fields.AddField("CONTACTID")
                        mdObj.Fields.AddField("COMPANYID")
                        mdObj.Fields.AddField("GROUPID")
                        mdObj.Fields.AddField("OPPORTUNITYID")
                    End If
                End If
            Next
        Catch ole As OleDbException
            ' Matched on the exact message text, so an error worded differently by the provider
            ' falls through to the rethrow.
            If ole.Message = "Could not find stored procedure 'dbo.PRC_CLR_GET_ACTIVITIES'." Then
                Const msg As String = "The procedure PRC_CLR_GET_ACTIVITIES is missing in your database." & vbCrLf & vbCrLf & "Do you want to fix this now?"
                Const cap As String = "Query Builder"
                Const buttons As MessageBoxButtons = MessageBoxButtons.YesNo
                Const icon As MessageBoxIcon = MessageBoxIcon.Question
                Const defButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                ' Yes is the default button; answering No leaves the container as built so far and
                ' the method ends.
                Dim ret As DialogResult = MessageBox.Show(msg, cap, buttons, icon, defButton)
                If ret = DialogResult.Yes Then
                    ' The repair is given HostFramework whichever connection the queries used, and
                    ' the container is not reloaded afterwards.
                    Activities.FIX_PRC_CLR_GET_ACTIVITIES(Me.HostFramework)
                End If
            Else
                ' A rethrow from a Catch block is not caught by the sibling Catch below, so any
                ' other OleDbException reaches the caller.
                Throw ole
            End If
        Catch ex As Exception
            ' Any other exception, including one raised while building the metadata, is logged and
            ' swallowed, leaving the container partly filled.
            LogError.Write(ex, "qbMetadataLoaded")
        End Try
    End Sub




    ''' <summary>
    ''' Fills the container with every view in the catalog, with no exclusions and no QuickBooksMode
    ''' check. Both branches pass empty strings for the first and last AddTable arguments.
    ''' </summary>
    Public Sub FillMetadataContainer_queryBuilderTables()
        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Me.QueryBuilder1.MetadataContainer.Clear()

            Try
                If Not Report Is Nothing Then
                    Me.dtACT_COLUMNS = GetDataTable(Report.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
                ElseIf Not HostFramework Is Nothing Then
                    Me.dtACT_COLUMNS = GetDataTable(HostFramework.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
                Else
                    Me.dtACT_COLUMNS = GetDataTable(Me.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
                End If
            Catch ex As Exception
                LogError.Write(ex, "qbMetadataLoaded Data.GetDataTable")
            End Try

            Dim dtACT_TABLES As New DataTable("PROVIDER_VIEWNAME")
            ' QuickBooksMode is not consulted here, so the view list is queried on every call.
            Try
                If Not Report Is Nothing Then
                    dtACT_TABLES = GetDataTable(Report.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
                ElseIf Not HostFramework Is Nothing Then
                    dtACT_TABLES = GetDataTable(HostFramework.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
                Else
                    dtACT_TABLES = GetDataTable(Me.CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
                End If
            Catch ex As Exception
                LogError.Write(ex, "qbMetadataLoaded Data.GetDataTable:2")
            End Try


            For Each dr As DataRow In dtACT_TABLES.Rows
                Dim sPROVIDER_VIEWNAME As String = dr("PROVIDER_VIEWNAME").ToString.ToUpper

                ' Both branches add the table and its catalog columns the same way; a Report only
                ' decides whether the four ID fields follow.
                If Me.Report Is Nothing Then
                    Dim mdObj As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject
                    mdObj = Me.QueryBuilder1.MetadataContainer.AddTable("", sPROVIDER_VIEWNAME, False, "")

                    Dim drACT_COLUMNS() As DataRow = dtACT_COLUMNS.Select("(PROVIDER_VIEWNAME = '" & sPROVIDER_VIEWNAME.Replace("'", "''") & "')")
                    For Each dr2 As DataRow In drACT_COLUMNS
                        mdObj.Fields.AddField(dr2("FUNCTIONCOLUMN"))
                    Next
                Else
                    Dim mdObj As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject
                    mdObj = Me.QueryBuilder1.MetadataContainer.AddTable("", sPROVIDER_VIEWNAME, False, "")

                    Dim drACT_COLUMNS() As DataRow = dtACT_COLUMNS.Select("(PROVIDER_VIEWNAME = '" & sPROVIDER_VIEWNAME.Replace("'", "''") & "')")
                    For Each dr2 As DataRow In drACT_COLUMNS
                        mdObj.Fields.AddField(dr2("FUNCTIONCOLUMN"))
                    Next
                    ' With a Report, a view with three catalog rows ends up with seven fields: its
                    ' three columns followed by these four IDs.
                    mdObj.Fields.AddField("CONTACTID")
                    mdObj.Fields.AddField("COMPANYID")
                    mdObj.Fields.AddField("GROUPID")
                    mdObj.Fields.AddField("OPPORTUNITYID")
                End If
            Next
        Catch ole As OleDbException
            If ole.Message = "Could not find stored procedure 'dbo.PRC_CLR_GET_ACTIVITIES'." Then
                Const msg As String = "The procedure PRC_CLR_GET_ACTIVITIES is missing in your database." & vbCrLf & vbCrLf & "Do you want to fix this now?"
                Const cap As String = "Query Builder"
                Const buttons As MessageBoxButtons = MessageBoxButtons.YesNo
                Const icon As MessageBoxIcon = MessageBoxIcon.Question
                Const defButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                Dim ret As DialogResult = MessageBox.Show(msg, cap, buttons, icon, defButton)
                If ret = DialogResult.Yes Then
                    Activities.FIX_PRC_CLR_GET_ACTIVITIES(Me.HostFramework)
                End If
            Else
                ' Propagates to the caller rather than to the general Catch below, which only
                ' handles exceptions from the Try body.
                Throw ole
            End If
        Catch ex As Exception
            LogError.Write(ex, "qbMetadataLoaded")
        End Try
    End Sub

End Class
