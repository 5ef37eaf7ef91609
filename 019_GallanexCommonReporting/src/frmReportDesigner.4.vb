Imports System.CodeDom.Compiler
Imports Gallanex.Common.Utilities
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports System.ComponentModel.Design
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.CodeParser
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Expressions
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraReports
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit
Imports DevExpress.RichEdit
Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm


    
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

End Class
