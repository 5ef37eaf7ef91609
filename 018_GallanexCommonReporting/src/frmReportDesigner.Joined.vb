' frmReportDesigner's members that 018's copy calls but holds in no file of its own, joined from the copies
' in 019 and 046 (each member names its source), and the constructors, OpenReport, the file names and the
' query statistics written from their callers (018's own files, Views' usrViewGeneric and the report designer
' program).
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Data.OleDb
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports Gallanex.Common.Utilities

Partial Public Class frmReportDesigner

    ''' <summary>The report file the designer saves to.</summary>
    Public Property RepxFileName As String
        Get
            Return _RepxFileName
        End Get
        Set(ByVal value As String)
            _RepxFileName = value
        End Set
    End Property

    ''' <summary>The query file (.qryx) SaveQuery writes the query builder's SQL and layout to.</summary>
    Public Property QryxFileName As String
        Get
            Return _QryxFileName
        End Get
        Set(ByVal value As String)
            _QryxFileName = value
        End Set
    End Property

    ''' <summary>The statistics of the report's query (its output columns), as the query builder has it.</summary>
    Private ReadOnly Property QueryStatistics As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryStatistics
        Get
            Return QueryBuilder1.QueryStatistics
        End Get
    End Property

    ''' <summary>
    ''' The designer opened on a report (the report designer program, Views, Report.RunReport's callers): the user's
    ''' role, the product it runs for, and whether the layout wizard is offered when the form is shown.
    ''' </summary>
    Public Sub New(ByVal Report As XtraReportACT, ByVal CurrentUserSecurityRole As Data.SecurityRoles, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ShowDesignForm As Boolean)
        Me.New(Report, CurrentUserSecurityRole, ProductMode, ShowDesignForm, String.Empty, String.Empty, False, GallanexEnumorators.AutomationType.Manual)
    End Sub

    ''' <summary>
    ''' The designer opened on a report with the workgroup folder and database (PAD) file it belongs to, whether the
    ''' data come from QuickBooks, and the kind of automation it serves.
    ''' </summary>
    Public Sub New(ByVal Report As XtraReportACT, ByVal CurrentUserSecurityRole As Data.SecurityRoles, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ShowDesignForm As Boolean, ByVal CurrentWorkGroupPath As String, ByVal PadFile As String, ByVal QuickBooksMode As Boolean, ByVal AutomationType As GallanexEnumorators.AutomationType)
        InitializeComponent()
        Me.CurrentUserSecurityRole = CurrentUserSecurityRole
        Me.ProductMode = ProductMode
        Me.ShowDesignForm = ShowDesignForm
        Me.CurrentWorkGroupPath = CurrentWorkGroupPath
        Me.PadFile = PadFile
        Me.QuickBooksMode = QuickBooksMode
        Me.AutomationType = AutomationType
        Me.CurrentConnectionString = Report.CurrentConnectionString
        Me.CurrentDatabase = Report.CurrentDatabase
        pnlContainerFillQuery.Dock = System.Windows.Forms.DockStyle.Fill
        ' Each setup step has its own Try, so a failure in one is logged and the form still opens.
        Try
            XrDesignRibbonController1.RibbonControl.SelectedPage = RibbonPageColumn
            QueryBuilder1.MetadataTreeOptions.TablesNodeText = Report.CurrentDatabase
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:SetTabPageSize")
        End Try
        Try
            OpenReport(Report, QuickBooksMode)
            Me.Text = "Report Designer: " & Report.DisplayName
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:OpenReport")
        End Try
        Try
            RefreshFieldList(False)
            DesignPanel.Report.PrintingSystem.SetCommandVisibility(DevExpress.XtraPrinting.PrintingSystemCommand.DocumentMap, DevExpress.XtraPrinting.CommandVisibility.All)
            AddHandlers()
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1:Init")
        End Try
    End Sub

    ''' <summary>Opens the report in the designer, as it was last opened (QuickBooks or not).</summary>
    Public Sub OpenReport(ByVal Report As XtraReportACT)
        OpenReport(Report, Me.QuickBooksMode)
    End Sub

    ''' <summary>
    ''' Opens the report in a design panel (unless it is the one shown already), takes its file name, and loads
    ''' its query into the query builder: a report on a table list gets the SELECT built from the list, a query
    ''' report its query and saved layout. Then the ACT! column list and the report's data source are read.
    ''' </summary>
    Public Sub OpenReport(ByVal Report As XtraReportACT, ByVal QuickBooksMode As Boolean)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Me.QuickBooksMode = QuickBooksMode
            If XrDesignMdiController1.ActiveDesignPanel Is Nothing OrElse XrDesignMdiController1.ActiveDesignPanel.Report IsNot Report Then
                XrDesignMdiController1.OpenReport(Report)
            End If
            Me.RepxFileName = Report.ReportPath
            Me.RibbonPageQuery.Visible = True
            If Report.ReportDataSet <> String.Empty Then
                Me.QueryBuilder1.SQL = GetSelectFromDataSet()
            Else
                Me.QueryBuilder1.SQL = Report.QueryString
                Me.QueryBuilder1.LayoutSQL = Report.QueryLayout
            End If
            Me.oledbMetadataProvider1.Connection = New OleDbConnection(Me.Report.CurrentConnectionString)
            dtACT_COLUMNS = Data.GetDataTable(Me.Report.CurrentConnectionString, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", "ACT_COLUMNS")
            Me.Report.DataSource = Data.GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, Me.Report.ReportDataSet, Me.Report.QueryString, Me.Report.QueryTableName, True, True)
        Catch ex As OleDbException
            Using frmError As New frmErrorACTOLEDB(ex, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS", CurrentDatabase)
                If frmError.ShowDialog(Me.FindForm) = System.Windows.Forms.DialogResult.Yes Then
                    Email.SendEmailviaOutLookSQL(ex, "SELECT  ACT_COLUMNS.* FROM  ACT_COLUMNS")
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:OpenReport")
        End Try
    End Sub

    ' (from 046 frmReportDesigner.vb)
    Private ReadOnly Property Report As XtraReportACT
        Get
            ' The active report must be an XtraReportACT, otherwise the cast throws.
            Return CType(XrDesignMdiController1.ActiveDesignPanel.Report, XtraReportACT)
        End Get
    End Property

    ' (from 046 frmReportDesigner.vb)
    Private ReadOnly Property DesignPanel As XRDesignPanel
        Get
            Return XrDesignMdiController1.ActiveDesignPanel
        End Get
    End Property

    ' (from 019 frmReportDesigner.2.vb)
    ''' <summary>
    ''' Builds a SELECT from the report's stored table list, split on TableInfoClass.delimiterTable.
    ''' Tables are comma-joined in the FROM clause, so the WHERE conditions are the only joins. On
    ''' any exception it logs and returns an empty string.
    ''' </summary>
    Private Function GetSelectFromDataSet() As String
        Try
            Dim TableList() As String = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
            Dim TableNumber As Integer = 0

            Dim SelectFromDataSet As String = String.Empty
            Dim TableString As String = String.Empty
            Dim WhereString As String = String.Empty
            Dim ColumnString As String = String.Empty
            For i As Integer = 0 To TableList.Length - 1
                Dim tableInfo As New TableInfoClass(TableList(i))

                TableString = IIf(TableString = String.Empty, TableString, TableString + ", ") _
                                + "[" + tableInfo.TableName + "]"

                If tableInfo.TableNameParent <> String.Empty Then
                    ' A table with a parent is linked on its relation column equal to the
                    ' parent's relation column. For table HISTORY with parent CONTACT and relation
                    ' columns CONTACTID this adds [HISTORY].[CONTACTID] = [CONTACT].[CONTACTID].
                    ' Tables without a parent add no condition, and if none has one, no WHERE is
                    ' written.
                    WhereString = IIf(WhereString = String.Empty, WhereString, WhereString + " AND ") _
                                    + " [" + tableInfo.TableName + "].[" + tableInfo.RelationColumn + "] = " _
                                    + "[" + tableInfo.TableNameParent + "].[" + tableInfo.RelationColumnParent + "] "
                End If

                ' Each column name is bracketed and prefixed with its table, so equal column names
                ' in different tables stay distinct. Entries are used as split, with no trimming,
                ' so spaces after commas become part of the name.
                Dim cols As String() = Split(tableInfo.Columns, ",")
                For Each c As String In cols
                    ColumnString = IIf(ColumnString = String.Empty, ColumnString, ColumnString + ", ") _
                                    + "[" + tableInfo.TableName + "].[" + c + "]"
                Next
                TableNumber += 1
            Next

            ' Example result for tables CONTACT (columns A,B) and HISTORY (column C, parent
            ' CONTACT): SELECT [CONTACT].[A], [CONTACT].[B], [HISTORY].[C] FROM [CONTACT],
            ' [HISTORY] WHERE  [HISTORY].[CONTACTID] = [CONTACT].[CONTACTID].
            SelectFromDataSet = "SELECT " + ColumnString + " FROM " + TableString _
                                + IIf(WhereString <> String.Empty, " WHERE " + WhereString, "")

            Return SelectFromDataSet
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:GetSelectFromDataSet")
        End Try
        Return String.Empty
    End Function

    ' (from 046 frmReportDesigner.vb)
    Private Sub DesignPanel_DesignerHostLoaded(ByVal sender As Object, ByVal e As DesignerLoadedEventArgs)
        Try
            Dim host As IDesignerHost = CType(DesignPanel.GetService(GetType(IDesignerHost)), IDesignerHost)
            ' Drops and new calculated fields are caught through this component-added
            ' notification.
            componentChangeService = CType(host.GetService(GetType(IComponentChangeService)), IComponentChangeService)
            AddHandler componentChangeService.ComponentAdded, AddressOf componentChangeService_ComponentAdded
        Catch ex As Exception
            LogError.Write(ex, "DesignerHostLoaded")
        End Try
    End Sub

    ' (from 019 frmReportDesigner.3.vb)
    Private Sub queryBuilder1_DatasourceFieldAdding(ByVal sender As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal unionSubQuery As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal datasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal field As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByRef abort As Boolean)
        'This is executed before an item is added to the selected column area

        Try
            If Me.Report Is Nothing Then
            Else
                If Not Me.Report.ReportDataSet = String.Empty Then
                    'Here we kind of "trick" the datasource to make it think it is a query
                    Dim arrQT() As String = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
                    Dim sensetiveTableInfo As TableInfoClass = Nothing
                    For iCounter As Integer = 0 To arrQT.Length - 1
                        sensetiveTableInfo = New TableInfoClass(arrQT(iCounter))
                        ' Table names are compared upper-cased, so the report entry and the query
                        ' datasource match regardless of case.
                        If sensetiveTableInfo.TableName.ToUpper = datasource.DataSourceName.ToUpper Then
                            'make sure only the columns are added to the 
                            Dim strField As String = field.NameStr.ToUpper.Replace("[", "").Replace("]", "")
                            ' A field already in the list, either first or after a comma, is not
                            ' added again. For example, adding [CITY] to "ID,NAME" gives
                            ' "ID,NAME,CITY", while adding [Name] leaves it unchanged.
                            If Not ("," & sensetiveTableInfo.Columns.ToUpper & ",").Contains("," & strField & ",") Then
                                ' An empty list takes the field with no leading comma, so the
                                ' stored list never starts with a separator.
                                If sensetiveTableInfo.Columns = String.Empty Then
                                    sensetiveTableInfo.Columns = strField
                                Else
                                    sensetiveTableInfo.Columns = sensetiveTableInfo.Columns & "," & strField
                                End If
                            End If
                            ' Only the first entry whose name matches is updated.
                            Exit For
                        End If
                    Next
                    'Update the cleaned up text with this update
                    Dim alteredName As String = String.Empty
                    ' The string is rebuilt in its original order. The matching entry is written
                    ' from the updated object and every other entry is copied back as it was. If
                    ' no entry matched, the rebuilt string holds the same entries as before.
                    For iCounter As Integer = 0 To arrQT.Length - 1
                        Dim CleanedTableName As TableInfoClass = New TableInfoClass(arrQT(iCounter))
                        If CleanedTableName.TableName.ToUpper = datasource.DataSourceName.ToUpper Then 'the cleaned query table looks like the new table being added
                            alteredName = alteredName + IIf(alteredName = String.Empty, "", TableInfoClass.delimiterTable) + sensetiveTableInfo.getTableInfoString
                        Else 'just add back the tables which were originally from the doc
                            alteredName = alteredName + IIf(alteredName = String.Empty, "", TableInfoClass.delimiterTable) + arrQT(iCounter)
                        End If
                    Next
                    ' Writing ReportDataSet back is what keeps the added column. Changing the
                    ' TableInfoClass object alone does not alter the report.
                    Me.Report.ReportDataSet = alteredName

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "queryBuilder1_DatasourceFieldAdding")
        End Try
    End Sub

    ' (from 019 frmReportDesigner.4.vb)
    ''' <summary>
    ''' This event handles someone removing a database field from the query builder control.
    ''' By removing the field from the query builder control we also need to remove the field from
    ''' the report data set. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="unionSubQuery"></param>
    ''' <param name="datasource"></param>
    ''' <param name="field"></param>
    ''' <param name="abort"></param>
    ''' <remarks></remarks>
    Private Sub queryBuilderTables_DatasourceFieldRemoving(ByVal sender As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder, ByVal unionSubQuery As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal datasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal field As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByRef abort As Boolean)
        Try
            ' if there is no report loaded we don't want to do anything, just exit.
            If Report Is Nothing Then
                Exit Sub
            End If

            'if the report is empty exit
            If Report.ReportDataSet = String.Empty Then
                Exit Sub
            End If


            Dim tbls As String()
            ' ReportDataSet holds one serialized TableInfoClass entry per table, joined by
            ' TableInfoClass.delimiterTable.
            tbls = Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
            Dim tblInfo As TableInfoClass = Nothing
            Dim clnName As String
            Dim matchIdx As Integer = -1

            ' find the table in the data set and update the selected columns info on the row.
            For i As Integer = 0 To tbls.Length - 1
                tblInfo = New TableInfoClass(tbls(i))
                If Not tblInfo.TableName Is Nothing Then
                    ' Table names are compared case-insensitively.
                    If tblInfo.TableName.ToUpper = datasource.DataSourceName.ToUpper Then
                        ' Brackets are stripped and the name is uppercased to match the stored
                        ' list, so "[OrderID]" becomes "ORDERID".
                        clnName = field.NameStr.ToUpper.Replace("[", "").Replace("]", "")
                        If tblInfo.Columns.ToUpper.Contains(clnName) Then
                            ' Columns is a comma-separated list, and the pattern removed depends
                            ' on where the column sits. For "A,B,C", removing A leaves "B,C" and
                            ' removing B leaves "A,C". A single column "A" becomes an empty
                            ' string.
                            If tblInfo.Columns.IndexOf(",") = -1 Then
                                If tblInfo.Columns.ToUpper = clnName Then tblInfo.Columns = ""
                            Else
                                If tblInfo.Columns.ToString.ToUpper.StartsWith(clnName + ",") Then
                                    tblInfo.Columns = tblInfo.Columns.Substring(clnName.Length + 1)
                                Else
                                    Dim idx As Integer = (tblInfo.Columns.ToUpper + ",").IndexOf("," + clnName + ",")
                                    If idx >= 0 Then tblInfo.Columns = tblInfo.Columns.Remove(idx, clnName.Length + 1)
                                End If
                            End If
                        End If
                        ' Only the first matching entry is updated, and tblInfo keeps that entry
                        ' for the rebuild below.
                        matchIdx = i
                        Exit For
                    End If
                End If
            Next

            ' The data set string is rebuilt in its original order. Only the matching entry is
            ' replaced by its updated serialization, and every other entry is copied through
            ' unchanged. The delimiter goes only between entries.
            Dim s1 As String = String.Empty
            For i As Integer = 0 To tbls.Length - 1
                ' for each table in the data set dt.Rows
                If i = matchIdx Then
                    s1 += IIf(s1 = String.Empty, "", TableInfoClass.delimiterTable) + tblInfo.getTableInfoString
                Else
                    s1 += IIf(s1 = String.Empty, "", TableInfoClass.delimiterTable) + tbls(i)
                End If
            Next
            ' The data set is written back only after the full rebuild, so an exception before
            ' this point leaves it unchanged.
            Report.ReportDataSet = s1
        Catch ex As Exception
            ' Errors are logged and swallowed, and abort is left as it was, so the query builder
            ' still removes the field.
            Utilities.LogError.Write(ex, "queryBuilder1_DatasourceFieldRemoving")
        End Try
    End Sub

    ' (from 019 frmReportDesigner.4.vb)
    ''' <summary>
    ''' When the form opens set the text in the tabs control.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub queryBuilder1_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Report Is Nothing Then
                ' With no report loaded the tab is labelled "Dashboard". Otherwise it shows the
                ' report file name without its extension.
                QueryBuilder1.Tabs.SelectedTab.Text = "Dashboard"
            Else
                QueryBuilder1.Tabs.SelectedTab.Text = Computer.JustFileNameNoExt(Report.ReportPath)
            End If
           

        Catch ex As Exception
            Utilities.LogError.Write(ex, "queryBuilder1_Load")
        End Try
    End Sub

    ' (from 019 frmReportDesigner.4.vb)
    ''' <summary>
    ''' This event removes bands from the report layer of the report.
    ''' </summary>
    ''' <param name="query"></param>
    ''' <param name="datasource"></param>
    ''' <param name="abort"></param>
    ''' <remarks></remarks>
    Private Sub queryBuilderTables_DiagramObjectDeleting(ByVal query As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal datasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByRef abort As Boolean)
        ' The handler is detached while bands and the data set are edited, so a
        ' DiagramObjectDeleting raised meanwhile does not re-enter it.
        RemoveHandler QueryBuilder1.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
        Try
            ' if there is no report loaded we don't want to do anything.
            If Not Report Is Nothing Then
                'if the report is empty there is nothing to do.
                If Report.ReportDataSet <> String.Empty Then
                    'if a table is being deleted that has a parent then
                    ' remove the info from the data set for that table.
                    Dim tbls As String()
                    tbls = Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
                    Dim tbi As TableInfoClass = Nothing
                    Dim delIdx As Integer = -1

                    For i As Integer = 0 To tbls.Length - 1
                        tbi = New TableInfoClass(tbls(i))
                        If tbi.TableName.ToUpper = datasource.DataSourceName.ToUpper Then
                            delIdx = i
                            Exit For
                        End If
                    Next

                    ' An empty TableNameParent marks the top-level table. Deleting it is always
                    ' refused, and both the data set and the layout are left untouched.
                    If delIdx = -1 Then
                        ' the table has no entry in the data set, so there is nothing to remove.
                    ElseIf tbi.TableNameParent = String.Empty Then

                        ' can't remove the top table. 
                        MessageBox.Show("You can not remove the TOP level table. If you need to change this please create another report.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        abort = True
                    Else
                        ' next we need to remove the band associated with this table from the report layer of the report
                        ' first check to see if it is there.
                        Dim bd As DetailReportBand = Nothing
                        ' The band is named after the alias when one is set, and after the table
                        ' name otherwise. The report's own top-level bands are searched first.
                        bd = Report.Bands(IIf(tbi.AliasName = String.Empty, tbi.TableName, tbi.AliasName))
                        If bd Is Nothing Then
                            'if the band is not a top level band check the lower parent bands.
                            bd = Report.Bands(tbi.TableNameParent)
                            If Not bd Is Nothing Then
                                bd = bd.Bands(IIf(tbi.AliasName = String.Empty, tbi.TableName, tbi.AliasName))
                            End If
                        End If
                        If Not bd Is Nothing Then
                            Dim s As DialogResult
                            ' Yes removes the band and deletes the table. No keeps the band but
                            ' still deletes the table. Cancel aborts the whole deletion and leaves
                            ' the data set unchanged.
                            s = MessageBox.Show("A detail report band named '" + bd.Name + "' was found on the report layout." + vbCr + vbCr + "Remove the band from the layout also?", "Impact Report Designer", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                            Select Case s
                                Case Windows.Forms.DialogResult.Yes
                                    Dim designerHost As System.ComponentModel.Design.IDesignerHost = TryCast(DesignPanel.GetService(GetType(IDesignerHost)), IDesignerHost)
                                    ' The removal is grouped in a single designer transaction
                                    ' named "remove bands".
                                    Dim designerTransaction As System.ComponentModel.Design.DesignerTransaction = designerHost.CreateTransaction("remove bands")


                                    ' Remove everything in the report within the container.
                                    designerHost.Container.Remove(bd)

                                    ' If the band is not on a lower level but is a top level band then check the band collection 
                                    ' for the band if it is there remove it from the bands collection.
                                    If Not Report.Bands(bd.Name) Is Nothing Then
                                        Report.Bands.Remove(bd)
                                    End If

                                    designerTransaction.Commit()
                                    ' Get rid of the object, it is removed from the display.
                                    bd.Dispose()
                                    abort = False

                                Case Windows.Forms.DialogResult.No
                                    abort = False

                                Case Windows.Forms.DialogResult.Cancel
                                    abort = True


                            End Select
                        Else
                            abort = False

                        End If

                        'remove table info from the DataSet.
                        If abort = False Then
                            'we should only update the data set if they don't hit cancel.
                            Dim s1 As String = String.Empty
                            ' The data set is rebuilt without the deleted table. The remaining
                            ' entries are re-serialized through getTableInfoString rather than
                            ' copied verbatim.
                            For i As Integer = 0 To tbls.Length - 1
                                tbi = New TableInfoClass(tbls(i))
                                If i <> delIdx Then
                                    s1 += IIf(s1 = String.Empty, "", TableInfoClass.delimiterTable) + tbi.getTableInfoString
                                End If
                            Next
                            Report.ReportDataSet = s1

                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "queryBuilderTables_DiagramObjectDeleting")

        End Try
        ' This line is outside the Try, so the handler is attached again even after an exception
        ' has been caught and logged.
        AddHandler QueryBuilder1.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
    End Sub

    ' (from 019 frmReportDesigner.4.vb)
    ''' <summary>
    ''' Handles the adding of tables from the query builder screen.
    ''' </summary>
    ''' <param name="fromObject"></param>
    ''' <param name="pos"></param>
    ''' <param name="abort"></param>
    ''' <remarks>
    ''' This function is more complicate that we thought it would be in the begining.
    ''' We need to make sure that we can handle adding a top level table to the query
    ''' This can be a complete distaster for the report if it is handled incorrectly.
    ''' Then we have to handle adding child tables
    ''' Then we need to handle adding bridge tables
    ''' at each of these stages we may be loading a report that was previously created in the Report Designer
    ''' OR we may be creating a totally new report.
    ''' </remarks>
    Private Sub queryBuilder1_DiagramObjectAdding(ByVal fromObject As SQLFromSource, ByVal pos As System.Drawing.Point, ByRef abort As Boolean)
        Dim handlerDetached As Boolean = False
        Try

            ' set a default value of false for abort to allow adding only if this is the first table dropped.
            ' if there is no report loaded then we need to add the first table to the report as the primary table.
            ' Tje only exceptin to this is that we may be adding a bridge table as the primary table instead of
            ' a single table.
            If Report Is Nothing Then
                ' ok if there is no report subset yet open then check for a bridge table between
                ' the table being installed and the primary from table if there is one.

                ' ok check to see how many tables there are going to be in the query ie if there
                ' is only one table we can check the bridge if their is more than one then we need
                ' to make the first table selected and then to get a bridge table match you must 
                ' select the table that is on the from end of the bridge table then drop on another
                ' table that has a bridge to exist between it and the one that is already present.
                ' so in this case to find a bridge between STOCK_ITEMS and INTERVENTIONS we need to
                ' first select INTERVENTIONS as the table then add STOCK_ITEMS as the second table
                ' this will always work for the first deployment of a bridge report. SERIALS is the
                ' bridge table
                If QueryBuilder1.QueryStatistics.UsedDatabaseObjects.Count = 1 Then
                    Dim hostTable As String = fromObject.MetadataObject.NameStr
                    Dim altTable As String = QueryBuilder1.QueryStatistics.UsedDatabaseObjects(0).MetadataObject.NameStr
                    ' The bridge name is the existing table, an underscore, then the dropped
                    ' table. For example, existing A and dropped B give "A_B".
                    Dim bridgeTable As String = altTable + "_" + hostTable
                    'Check if the searchTable exists.
                    If Not HostFramework Is Nothing Then
                        ' Built into the Report Designer
                        If Data.TableExistsInDatabase(HostFramework.CurrentACTOLEDB2, bridgeTable, CurrentDatabase) Then
                            ' a bridge table was found in the database ask if they want to add it to this query.
                            If MessageBox.Show("A bridge table was found between " + altTable + " and " + hostTable + "." + vbCr + vbCr + "Do you want to add the brdige table into this query?", "report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                ' The whole query is replaced. The join runs A.AID = A_B.AID and
                                ' A_B.BID = B.BID, and the RIGHT JOIN keeps every bridge row
                                ' before the INNER JOIN filters on the dropped table.
                                QueryBuilder1.SQL = "SELECT * FROM " + altTable + " RIGHT JOIN  " + _
                                 " " + bridgeTable + " ON " + altTable + "." + altTable + "ID = " + bridgeTable + "." + altTable + "ID  " + _
                                 " INNER JOIN  " + _
                                 " " + hostTable + " ON " + bridgeTable + "." + hostTable + "ID = " + hostTable + "." + hostTable + "ID"
                                LoadSQLStringIntoSyntaxEditor(plainTextSQLBuilder1.SQL)
                                ' The dropped table is already part of the new SQL, so the
                                ' original drop is cancelled. If the user answers No, abort keeps
                                ' the value it came in with.
                                abort = True
                            End If
                        End If
                    Else
                        If Data.TableExistsInDatabase(CurrentConnectionString, bridgeTable, CurrentDatabase) Then
                            ' a bridge table was found in the database ask if they want to add it to this query.
                            If MessageBox.Show("A bridge table was found between " + altTable + " and " + hostTable + "." + vbCr + vbCr + "Do you want to add the brdige table into this query?", "report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                QueryBuilder1.SQL = "SELECT * FROM " + altTable + " RIGHT JOIN  " + _
                                 " " + bridgeTable + " ON " + altTable + "." + altTable + "ID = " + bridgeTable + "." + altTable + "ID  " + _
                                 " INNER JOIN  " + _
                                 " " + hostTable + " ON " + bridgeTable + "." + hostTable + "ID = " + hostTable + "." + hostTable + "ID"
                                LoadSQLStringIntoSyntaxEditor(plainTextSQLBuilder1.SQL)
                                abort = True
                            End If
                        End If
                    End If

                Else
                    ' currently we have handled the case of one table more than 1 table is not implemented yet. 
                End If
            Else
                ' ok if you are loading in an existing report then we will always be loading in the top level report
                ' unless the code is modified at a later date.
                If Report.ReportDataSet <> String.Empty Then
                    ' The handler is detached while the data set, SQL and bands change, so that
                    ' any DiagramObjectAdding raised during that work does not re-enter this
                    ' handler. It is attached again at the end of this branch.
                    RemoveHandler QueryBuilder1.DiagramObjectAdding, AddressOf queryBuilder1_DiagramObjectAdding
                    handlerDetached = True

                    'The second and subsequent table test.
                    Dim currentTables() As String
                    currentTables = Report.ReportDataSet.Split(TableInfoClass.delimiterTable)
                    Dim parentTable As String = String.Empty
                    Dim childTable As String = fromObject.MetadataObject.NameStrNotQuoted
                    Dim uniqueTableName As String = childTable
                    Dim tbNfo As TableInfoClass
                    'If a table has been added to the report then it has to have a relationship defined from the parent
                    ' to the child table. Default relationship is all rows from the parent to all rows from the child.

                    ' set the parent of the table currently selected.
                    If currentTables.Length = 1 Then
                        parentTable = (New TableInfoClass(currentTables(0))).TableName
                    Else
                        'if there is more than one table in the report then 
                        ' put up a drop down list of the table names and let the user
                        ' select from the list and return the variable.
                        ' this should not happen now that we do not allow adding of more than
                        ' one dataset for a report.
                        ' we need to decide how we will do this eventually ie does JOIN7 have access
                        ' to multiple datasets on the list of reports or do you create a new report for
                        ' each dataset.
                        Using aForm As New frmAttachToParent
                        For i As Integer = 0 To currentTables.Length - 1
                            tbNfo = New TableInfoClass(currentTables(i))
                            aForm.ListBox1.Items.Add(tbNfo.TableName)
                        Next
                        If aForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            parentTable = aForm.ListBox1.SelectedItem.ToString
                        Else
                            parentTable = String.Empty
                        End If
                        End Using

                    End If
                    ' The name is made unique against the existing entries. A table added more
                    ' than once therefore gets a distinct alias, which is used for the band names
                    ' and the DataMember.
                    uniqueTableName = getUniqueTablename(childTable, Report.ReportDataSet.Split(TableInfoClass.delimiterTable))

                    If parentTable <> String.Empty Then
                        'ok do we have a parent if so get it.
                        'add the child info to the report table.
                        Dim tn As New TableInfoClass("ACTLOGON", "OleDb.OleDbDataAdapter", String.Empty, uniqueTableName, String.Empty)
                        tn.AliasName = uniqueTableName
                        ' The column list starts with the key column only, so alias X gives "XID".
                        tn.Columns = uniqueTableName + "ID"
                        tn.ConnectionString = "ACTLOGON"
                        tn.ConnectionType = "OleDb.OleDbDataAdapter"
                        tn.ColumnsGrouped = String.Empty
                        tn.ColumnsSorted = String.Empty
                        tn.ColumnsFilterDropDowns = True
                        tn.FilterEditor = String.Empty
                        tn.FilterString = String.Empty
                        ' DataMember is the relation path from the parent to the child alias, for
                        ' example "P.X".
                        tn.Datamember = parentTable + "." + uniqueTableName
                        ' If the parent table is a live ACT table see countiknal logic.
                        If Data.isParentACTEntity(parentTable) Then
                            tn.RelationColumn = parentTable + "ID"
                        Else
                            ' the parent table is not a live ACT table, there is a link table 
                            ' between the parent table and the child table in all cases that I
                            ' know of when the parent is not a live ACT entity.
                            tn.RelationColumn = "ParentEntityID"
                        End If
                        tn.RelationColumnParent = parentTable + "ID"
                        tn.RelationConstraints = "TRUE"
                        tn.RelationParentFilter = "1"
                        ' the table name is also the alias name.
                        tn.TableName = childTable
                        tn.TableNameParent = parentTable
                        tn.TableOrder = 0

                        ' ReportDataSet is non-empty in this branch, so a delimiter is always
                        ' needed before the new entry.
                        Report.ReportDataSet += TableInfoClass.delimiterTable + tn.getTableInfoString

                        ' add the table info into the query definition.
                        QueryBuilder1.SQL = GetSelectFromDataSet()

                        Dim existingBand As DetailReportBand = Nothing
                        ' New bands are created only when no top-level band already carries this
                        ' name.
                        existingBand = Report.Bands(uniqueTableName)
                        If existingBand Is Nothing Then
                            'figure out if the parent table is a live ACT table or not then
                            ' add a group header and a details band or a detail report band
                            ' as the child of the parent band.
                            If Data.isParentACTEntity(parentTable) Then
                                ' if it is a live table create a detailreportband in the master level.
                                Dim drb As New DetailReportBand
                                drb.Name = uniqueTableName
                                ' set the items name and data memeber.
                                drb.DataMember = parentTable + "." + uniqueTableName
                                drb.PrintOnEmptyDataSource = False

                                ' create the sub band information
                                Dim detailBand As New DetailBand
                                detailBand.Name = uniqueTableName + "_details"
                                detailBand.HeightF = 20
                                Dim groupHead As New GroupHeaderBand
                                groupHead.Name = uniqueTableName + "_header"
                                groupHead.HeightF = 20


                                ' add the band into the reports band collection.
                                drb.Bands.AddRange(New Band() {detailBand, groupHead})


                                ' add the new detail band and its items to the container.
                                ' this link will allow us to remove the band and all its children later.
                                Report.Bands.AddRange(New Band() {drb})
                                ' The bands are added to the designer container under their names
                                ' inside one "add bands" transaction. The deleting handler later
                                ' finds and removes them by those same names.
                                Dim host As System.ComponentModel.Design.IDesignerHost = TryCast(DesignPanel.GetService(GetType(IDesignerHost)), IDesignerHost)
                                Dim designerTransaction As System.ComponentModel.Design.DesignerTransaction = host.CreateTransaction("add bands")


                                ' Add the new detail band and all the children of the band to the
                                ' report designer design area.
                                host.Container.Add(drb, drb.Name)
                                host.Container.Add(detailBand, detailBand.Name)
                                host.Container.Add(groupHead, groupHead.Name)


                                designerTransaction.Commit()

                            Else
                                ' the parent table is not a live table so link table 
                                ' between the parent table and the child table in all cases that I
                                ' know of then create a detail report band as a child of another
                                ' detail report band.
                                Dim drb As New DetailReportBand
                                drb.Name = uniqueTableName
                                ' set the items name and data memeber.
                                drb.DataMember = DirectCast(Report.FindControl(parentTable, True), DetailReportBand).DataMember + "." + uniqueTableName
                                drb.PrintOnEmptyDataSource = False

                                ' create the sub band information
                                Dim detailBand As New DetailBand
                                detailBand.Name = uniqueTableName + "_details"
                                detailBand.HeightF = 20
                                Dim groupHead As New GroupHeaderBand
                                groupHead.Name = uniqueTableName + "_header"
                                groupHead.HeightF = 20


                                ' add the band into the reports band collection.
                                drb.Bands.AddRange(New Band() {detailBand, groupHead})
                                ' Here the new band is nested inside the parent's band instead of
                                ' sitting at the report's top level.
                                DirectCast(Report.FindControl(parentTable, True), DetailReportBand).Bands.AddRange(New Band() {drb})
                                ' add the new detail band and its items to the container.
                                ' this link will allow us to remove the band and all its children later.
                                Dim host As System.ComponentModel.Design.IDesignerHost = TryCast(DesignPanel.GetService(GetType(IDesignerHost)), IDesignerHost)
                                Dim designerTransaction As System.ComponentModel.Design.DesignerTransaction = host.CreateTransaction("add bands")


                                ' Add the new detail band and all the children of the band to the
                                ' report designer design area.
                                host.Container.Add(drb, drb.Name)
                                host.Container.Add(detailBand, detailBand.Name)
                                host.Container.Add(groupHead, groupHead.Name)


                                designerTransaction.Commit()


                            End If
                        End If

                        ' else add the find the parent table record and set its parent to the table selected above
                        ' ok for the meanwhile no 3 level reports or above until we decide how to handle this.
                        abort = True
                    Else
                        ' the table being added has no parent so we need to exit the sub.
                        ' before that we need to remove the selection of the table
                        abort = True

                    End If

                    AddHandler QueryBuilder1.DiagramObjectAdding, AddressOf queryBuilder1_DiagramObjectAdding
                Else
                    ' ok if you are loading in an existing report then we will always be loading in the top level report
                    ' unless the code is modified at a later date.
                    If QueryBuilder1.QueryStatistics.UsedDatabaseObjects.Count = 1 Then
                        ' For a loaded report with an empty data set, the same bridge check runs
                        ' against the report's own connection string. It uses the unqualified name
                        ' of the existing table.
                        Dim hostTable As String = fromObject.MetadataObject.NameStr
                        Dim altTable As String = QueryBuilder1.QueryStatistics.UsedDatabaseObjects(0).MetadataObject.NameStr
                        Dim bridgeTable As String = altTable + "_" + hostTable
                        'Check if the searchTable exists.
                        If Data.TableExistsInDatabase(Report.CurrentConnectionString, bridgeTable, CurrentDatabase) Then
                            ' a bridge table was found in the database ask if they want to add it to this query.
                            If MessageBox.Show("A bridge table was found between " + altTable + " and " + hostTable + "." + vbCr + vbCr + "Do you want to add the brdige table into this query?", "report Designer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                QueryBuilder1.SQL = "SELECT * FROM " + altTable + " RIGHT JOIN  " + _
                                 " " + bridgeTable + " ON " + altTable + "." + altTable + "ID = " + bridgeTable + "." + altTable + "ID  " + _
                                 " INNER JOIN  " + _
                                 " " + hostTable + " ON " + bridgeTable + "." + hostTable + "ID = " + hostTable + "." + hostTable + "ID"
                                LoadSQLStringIntoSyntaxEditor(plainTextSQLBuilder1.SQL)
                                abort = True
                            End If
                        End If
                    End If

                End If


            End If

        Catch ex As Exception
            ' Errors are logged and swallowed, and abort keeps whatever value it held when the
            ' failure happened.
            Utilities.LogError.Write(ex, "queryBuilder1_DiagramObjectAdding")
            If handlerDetached Then AddHandler QueryBuilder1.DiagramObjectAdding, AddressOf queryBuilder1_DiagramObjectAdding
        End Try

    End Sub

    ' (from 019 frmReportDesigner.5.vb)
    ' Decide whether a link being created between two tables is allowed
    Private Sub queryBuilder1_LinkCreating(ByVal sender As QueryBuilder, ByVal unionSubQuery As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal fromDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal fromField As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByVal toDatasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByVal toField As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField, ByVal correspondingMetadataRelation As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataRelation, ByRef abort As Boolean)

        Try

            Dim strLinkingTables As String
            Dim strLinkingTables2 As String

            ' Once the report has a stored dataset definition, every new link is refused,
            ' whatever its fields.
            If Me.Report.ReportDataSet <> String.Empty Then
                abort = True
            Else
                ' Throw away this routine if the control is not the MetadataTree.
                If Not TypeOf sender.ActiveControl Is ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataTree Then Exit Sub

                ' Housekeeping fields on the target side are refused outright, with no prompt.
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

                        strLinkingTables = "'" & fromDatasource.NameInQuery & "." & fromField.NameStr & " =  " & toDatasource.NameInQuery & "." & toField.NameStr & "'"

                        ' Button2 makes No the default, so pressing Enter refuses the link.
                        If MessageBox.Show("Add relationship " & strLinkingTables & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            abort = True
                        End If

                    Case "ParentEntityName"
                        abort = True

                    Case Else
                        strLinkingTables2 = "'" & fromDatasource.NameInQuery & "." & fromField.NameStr & " =  " & toDatasource.NameInQuery & "." & toField.NameStr & "'"

                        If MessageBox.Show("Add relationship " & strLinkingTables2 & "?", "Relations", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            abort = True
                        End If
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "LinkOptions_Updated")
        End Try

    End Sub

    ' (from 019 frmReportDesigner.5.vb)
    Private Sub LoadSQLStringIntoSyntaxEditor(ByVal str As String)

        Try

            ' The SQL is written to a randomly named temp file, loaded as plain text and then
            ' deleted.
            Dim tmp As String = System.IO.Path.GetTempPath() & System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName()) & ".vb"
            Global.Gallanex.Common.Utilities.Computer.SaveTextToFile(str, tmp)

            If System.IO.File.Exists(tmp) Then
                SyntaxEditorControl1.LoadDocument(tmp, DevExpress.XtraRichEdit.DocumentFormat.PlainText)
                System.IO.File.Delete(tmp)
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadSQLStringIntoSyntaxEditor")
        End Try

    End Sub

    ' (from 019 frmReportDesigner.5.vb)
    Private Function UpdateQueryUI() As Boolean

        Try
            ' Put the text on a single line
            SyntaxEditorControl1.Focus()
            Application.DoEvents()
            ' Only line feeds are replaced, so any carriage returns stay in the text passed to
            ' the parser.
            Dim strNewSyntax As String = SyntaxEditorControl1.Text.Replace(ControlChars.Lf, " ")
            ' The comparison ignores case, so an edit that only changes letter case is not
            ' re-parsed and does not mark the report changed.
            If QueryBuilder1.SQL.ToUpper <> strNewSyntax.ToUpper Then
                ' Assigning SQL parses it; a parse failure throws, is shown as a warning and
                ' makes the function return False.
                QueryBuilder1.SQL = strNewSyntax
                If Not DesignPanel Is Nothing Then
                    DesignPanel.ReportState = ReportState.Changed
                End If
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Parsing error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return False

    End Function

    ' (from 019 frmReportDesigner.5.vb)
    Private Function UpdateTableUI() As Boolean

        Try

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Parsing error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return False

    End Function

    ' (from 019 frmReportDesigner.5.vb)
    ''' <summary>
    ''' Appends 1, 2, ... until the name is not taken; if "Orders" and "Orders1" exist,
    ''' "Orders2" is returned. On error the name is returned unchanged.
    ''' </summary>
    Private Function getUniqueTablename(ByVal ChildTableName As String, ByVal TableInfoArray As String()) As String

        Try
            Dim i As Integer = 0

            ' With i at zero the first candidate is the name itself.
            Dim NewChildTableName As String = ChildTableName & IIf(i = 0, "", i.ToString)

            Do While tableInDataSet(NewChildTableName, TableInfoArray) = True

                i = i + 1
                NewChildTableName = ChildTableName & IIf(i = 0, "", i.ToString)

            Loop
            Return NewChildTableName

        Catch ex As Exception
            LogError.Write(ex, "getUniqueTablename")
        End Try
        Return ChildTableName
    End Function

    ' (from 019 frmReportDesigner.5.vb)
    Private Function tableInDataSet(ByVal ChildTableName As String, ByVal TableInfoArray As String()) As Boolean

        Dim t As TableInfoClass
        For k As Integer = 0 To TableInfoArray.Length - 1
            t = New TableInfoClass(TableInfoArray(k))
            ' Table and alias names match without regard to case.
            If ChildTableName.ToUpper = t.TableName.ToUpper OrElse String.Equals(ChildTableName, t.AliasName, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function

End Class
