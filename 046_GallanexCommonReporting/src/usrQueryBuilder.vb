' Hosts a visual SQL query designer together with a text editor and a results grid for building
' report queries against an OLE DB database. The constructor configures the designer, connects its
' metadata provider, loads the saved SQL and layout, and only then attaches the designer's event
' handlers. Those handlers ask before automatic joins are added, offer to route two tables through
' a bridge table, and give fields display names. The lookup table dtACT_COLUMNS is shared by the
' field-naming handler and PopulateDashboard, which runs the query and shows the rows in the grid.
Imports System.Data.OleDb
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports Gallanex.Common.Utilities

Public Class usrQueryBuilder
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Query text passed in at construction; PopulateDashboard runs this value, not the designer's
    ''' current SQL.
    ''' </summary>
    Public Property SQLQueryString As String
    ''' <summary>
    ''' Diagram layout string, applied to the designer after the SQL it describes.
    ''' </summary>
    Public Property SQLQueryLayout As String
    ''' <summary>
    ''' Used for the metadata connection, the bridge-table check and the dashboard query.
    ''' </summary>
    Private CurrentConnectionString As String

    Public Sub New(ConnectionString As String, QueryString As String, QueryLayout As String)
        InitializeComponent()
        SQLQueryString = QueryString
        SQLQueryLayout = QueryLayout
        CurrentConnectionString = ConnectionString
        ' Appearance settings have their own Try, so a failure here is logged and metadata loading
        ' below still runs.
        Try
            queryBuilder1.Tabs.TabsAppearance = Windows.Forms.TabAppearance.FlatButtons
            queryBuilder1.MetadataTreeOptions.TablesNodeText = "Report.CurrentDatabase"
            queryBuilder1.MetadataTreeOptions.ShowSystemViews = True
            queryBuilder1.MetadataTreeOptions.ShowUserTables = True
            queryBuilder1.MetadataTreeOptions.TreeWidth = 300
            queryBuilder1.LinkStyle = New LinkPainterMSSQL(queryBuilder1)
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1:InitializeComponent")
        End Try
        Try
            ' The connection must be set before RefreshMetadata so the tree can list the database
            ' objects, and metadata is loaded before SQL and layout are assigned.
            oledbMetadataProvider1.Connection = New System.Data.OleDb.OleDbConnection(CurrentConnectionString)
            queryBuilder1.RefreshMetadata()
            queryBuilder1.SQL = SQLQueryString
            queryBuilder1.LayoutSQL = SQLQueryLayout
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1:RefreshMetadata")
        End Try
        ' Handlers are attached after the initial refresh and SQL load, so none of them runs for
        ' events raised during that setup.
        Addhandlers()
    End Sub

    Private Sub Addhandlers()
        AddHandler queryBuilder1.LinkCreating, New ActiveDatabaseSoftware.ActiveQueryBuilder.LinkCreatingEventhandler(AddressOf queryBuilder1_LinkCreating)
        AddHandler queryBuilder1.DiagramObjectAdding, New ActiveDatabaseSoftware.ActiveQueryBuilder.DiagramObjectAddingEventHandler(AddressOf queryBuilder1_DiagramObjectAdding)
        AddHandler queryBuilder1.DatasourceFieldAdding, New ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceFieldAddingEventHandler(AddressOf queryBuilder1_DatasourceFieldAdding)
        AddHandler queryBuilder1.DatasourceFieldAdded, New ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceFieldAddedEventHandler(AddressOf queryBuilder1_DatasourceFieldAdded)
        AddHandler queryBuilder1.MetadataContainer.ObjectMetadataLoaded, New ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObjectEventHandler(AddressOf qbMetadataLoaded)
        AddHandler queryBuilder1.Load, New System.EventHandler(AddressOf queryBuilder1_Load)
    End Sub

    ''' <summary>
    ''' Detaches the handlers in Addhandlers, except the metadata-loaded handler.
    ''' </summary>
    Private Sub Removehandlers()
        RemoveHandler queryBuilder1.LinkCreating, AddressOf queryBuilder1_LinkCreating
        RemoveHandler queryBuilder1.DiagramObjectAdding, AddressOf queryBuilder1_DiagramObjectAdding
        RemoveHandler queryBuilder1.DatasourceFieldAdding, AddressOf queryBuilder1_DatasourceFieldAdding
        RemoveHandler queryBuilder1.DatasourceFieldAdded, AddressOf queryBuilder1_DatasourceFieldAdded
        RemoveHandler queryBuilder1.Load, AddressOf queryBuilder1_Load
    End Sub

    ''' <summary>
    ''' Lookup rows keyed by FUNCTIONCOLUMN (a field name) and PROVIDER_VIEWNAME (a table or view
    ''' name), carrying a DISPLAYNAME used as a field's alternate name.
    ''' </summary>
    Dim dtACT_COLUMNS As New DataTable("ACT_COLUMNS")

    Private Sub PopulateDashboard()
        Try
            ' The grid is unbound and its structure cleared first, so RetrieveStructure rebuilds
            ' columns from the new result instead of keeping stale ones.
            GridEXDashboard.DataSource = Nothing
            GridEXDashboard.RootTable = Nothing
            Dim dt1 As DataTable = New DataTable()
            ' Lets pending UI messages run, such as repainting the cleared grid, before the query
            ' may block the thread.
            Application.DoEvents()
            dt1 = Data.GetDataTable(CurrentConnectionString, SQLQueryString, "ACT")
            GridEXDashboard.DataSource = dt1
            GridEXDashboard.RetrieveStructure()
            ' Image columns in the root table, and in the first child table only if one exists,
            ' are shown at 18 by 18 pixels.
            For Each gcMaster As Janus.Windows.GridEX.GridEXColumn In GridEXDashboard.RootTable.Columns
                If gcMaster.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                    gcMaster.BoundImageSize = New Size(18, 18)
                End If
            Next
            If GridEXDashboard.RootTable.ChildTables.Count <> 0 Then
                For Each gcChild As Janus.Windows.GridEX.GridEXColumn In GridEXDashboard.RootTable.ChildTables(0).Columns
                    If gcChild.ColumnType = Janus.Windows.GridEX.ColumnType.Image Then
                        gcChild.BoundImageSize = New Size(18, 18)
                    End If
                Next
            End If


            Dim i As Integer
            Dim dc As Janus.Windows.GridEX.GridEXColumn
            Dim metadataObj As MetadataObject
            ' Each grid column is checked against every table in the metadata container. The
            ' lookup matches by caption first, then by DataMember, and on any hit the caption is
            ' reset to the DataMember. For example, a column with DataMember CUST_NO matching a
            ' lookup row for table CUSTOMERS gets CUST_NO as its caption.
            For i = 0 To queryBuilder1.MetadataContainer.Count - 1
                metadataObj = queryBuilder1.MetadataContainer(i)
                If TypeOf metadataObj Is MetadataTable Then
                    For Each dc In GridEXDashboard.RootTable.Columns
                        Dim AltNamerowsResults As DataRow()
                        AltNamerowsResults = Nothing
                        AltNamerowsResults = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" + dc.Caption + "') AND (PROVIDER_VIEWNAME = '" + metadataObj.NameStrNotQuoted + "')")
                        If AltNamerowsResults.Length = 0 Then
                            AltNamerowsResults = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" + dc.DataMember + "') AND (PROVIDER_VIEWNAME = '" + metadataObj.NameStrNotQuoted + "')")
                        End If

                        If AltNamerowsResults.Length > 0 Then
                            dc.Caption = dc.DataMember
                        End If
                    Next
                End If
            Next

            ' Automatic fitting to the grid width is turned off, so the checkbox alone decides
            ' whether columns are sized to their content.
            GridEXDashboard.ColumnAutoResize = False
            If chkAutoReziseColumnsDashboard.Checked Then
                GridEXDashboard.AutoSizeColumns()
            End If
            GridEXDashboard.ExpandRecords()
        Catch ex As Exception
            LogError.Write(ex, "PopulateDashboard")
        End Try
    End Sub

    Private Sub queryBuilder1_LinkCreating(ByVal sender As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal unionSubQuery As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal fromDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal fromField As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByVal toDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal toField As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByVal correspondingMetadataRelation As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataRelation, ByRef abort As Boolean)
        Try
            Dim relationstring As String
            Dim relationstring2 As String
            ' Checks apply only while the metadata tree is the active control; links created while
            ' another control has focus are accepted without a prompt.
            If TypeOf sender.ActiveControl Is MetadataTree Then
                ' Links whose target field is one of these names are cancelled silently. For
                ' example, a link ending at EDIT_DATE sets abort and is never added.
                ' ParentEntityID and every other name lead to a Yes/No prompt.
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
                        relationstring = "'" + fromDatasource.NameInQuery + "." + fromField.NameStr + " =  " + toDatasource.NameInQuery & "." & toField.NameStr + "'"
                        ' No is the default button, so pressing Enter rejects the relationship.
                        If System.Windows.Forms.MessageBox.Show("Add relationship " & relationstring & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            abort = True
                        End If
                    Case "ParentEntityName"
                        abort = True
                    Case Else
                        relationstring2 = "'" + fromDatasource.NameInQuery + "." + fromField.NameStr + " =  " + toDatasource.NameInQuery & "." & toField.NameStr + "'"
                        If System.Windows.Forms.MessageBox.Show("Add relationship " & relationstring2 & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            abort = True
                        End If
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "LinkOptions_Updated")
        End Try
    End Sub

    Private Sub queryBuilder1_DiagramObjectAdding(ByVal fromObject As ActiveDatabaseSoftware.ActiveQueryBuilder.SQLFromSource, ByVal pos As System.Drawing.Point, ByRef abort As Boolean)
        Try
            ' The bridge check runs only when exactly one object is already in the query, so the
            ' new object becomes the second table.
            If QueryBuilder1.QueryStatistics.UsedDatabaseObjects.Count = 1 Then
                Dim strRightTableName As String = fromObject.MetadataObject.NameStr
                Dim strLeftTableName As String = QueryBuilder1.QueryStatistics.UsedDatabaseObjects(0).MetadataObject.NameStr
                ' The bridge name is left table, underscore, right table. For example, with
                ' CUSTOMER already present and PRODUCT being dropped, the code looks for
                ' CUSTOMER_PRODUCT.
                Dim strBridgeTableName As String = strLeftTableName & "_" & strRightTableName
                If Data.TableExistsInDatabase(CurrentConnectionString, strBridgeTableName) Then
                    If System.Windows.Forms.MessageBox.Show("A bridge table was found between " & strLeftTableName & " and " & strRightTableName & "." _
                                              & vbCr & vbCr & "Do you want to add the brdige table into this query?", "report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' This replaces the whole query. It assumes key columns named table name
                        ' plus ID: CUSTOMER.CUSTOMERID = CUSTOMER_PRODUCT.CUSTOMERID and
                        ' CUSTOMER_PRODUCT.PRODUCTID = PRODUCT.PRODUCTID.
                        queryBuilder1.SQL = "SELECT * FROM " & strLeftTableName & " " _
                                          & "RIGHT JOIN   " & strBridgeTableName & " ON " & strLeftTableName & "." & strLeftTableName & "ID = " & strBridgeTableName & "." & strLeftTableName & "ID  " _
                                          & " INNER JOIN   " & strRightTableName & " ON " & strBridgeTableName & "." & strRightTableName & "ID = " & strRightTableName & "." & strRightTableName & "ID"

                        SyntaxEditorControl1.Text = plainTextSQLBuilder1.SQL
                        ' Cancels the normal drop because the rebuilt SQL already contains the
                        ' dropped table.
                        abort = True
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DiagramObjectAdding")
        End Try
    End Sub

    Private Sub queryBuilder1_DatasourceFieldAdding(ByVal sender As QueryBuilder, ByVal unionSubQuery As UnionSubQuery, ByVal datasource As DataSource, ByVal field As MetadataField, ByRef abort As Boolean)
        Try
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
        End Try
    End Sub

    Private Sub queryBuilder1_DatasourceFieldAdded(ByVal sender As QueryBuilder, ByVal unionSubQuery As UnionSubQuery, ByVal datasource As DataSource, ByVal field As MetadataField, ByVal criteriaItem As CriteriaItem)
        Try
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
        End Try
    End Sub

    ''' <summary>
    ''' Runs as each object's metadata loads and gives each field the DISPLAYNAME of the first
    ''' lookup row matching its field name and the object's name. Unlike PopulateDashboard, the
    ''' object name used here is NameStr, not NameStrNotQuoted.
    ''' </summary>
    Private Sub qbMetadataLoaded(ByVal sender As MetadataContainer, ByVal metadataObject As MetadataObject)
        Try
            For Each MetadataField As MetadataField In metadataObject.Fields
                Dim AltNamerowsResults As DataRow()
                AltNamerowsResults = Nothing
                AltNamerowsResults = dtACT_COLUMNS.Select("(FUNCTIONCOLUMN = '" + MetadataField.NameStrNotQuoted + "') AND (PROVIDER_VIEWNAME = '" + metadataObject.NameStr + "')")
                ' Fields without a matching row keep their existing alternate name.
                If AltNamerowsResults.Length > 0 Then
                    MetadataField.AltName = CStr(AltNamerowsResults(0)("DISPLAYNAME"))
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "qbMetadataLoaded")
        End Try
    End Sub

    Private Sub queryBuilder1_Load(sender As Object, e As EventArgs)
        Try
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_Load")
        End Try
    End Sub

    ' Update SQL string with built SQL.
    Private Sub plainTextSQLBuilder1_SQLUpdated(ByVal sender As Object, ByVal e As System.EventArgs) Handles plainTextSQLBuilder1.SQLUpdated
        Try
            ' Setting Cursor.Current is temporary; Windows Forms restores the normal cursor once
            ' the message loop resumes.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            ' Update TextBox with SQL statement.
            SyntaxEditorControl1.Text = plainTextSQLBuilder1.SQL
            ' Only text shorter than 1000 characters is recoloured in full; longer statements skip
            ' ColorAllLines.
            If SyntaxEditorControl1.Text.Length < 1000 Then
                SyntaxEditorControl1.ColorAllLines()
            End If
            ' Flags the editor text as changed after each regeneration of the SQL.
            SyntaxEditorControl1.Modified = True
        Catch ex As Exception
            LogError.Write(ex, "plainTextSQLBuilder1_SQLUpdated")
        End Try

    End Sub

End Class
