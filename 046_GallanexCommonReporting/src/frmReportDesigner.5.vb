' Keeps a report's table list, the query-builder diagram and the report's detail bands in step as
' tables are added to or deleted from the diagram. Report.ReportDataSet holds one TableInfoClass
' record per table, joined by TableInfoClass.delimiterTable. The adding handler appends records
' and builds a DetailReportBand for each child table, and the deleting handler removes a record
' and, if the user agrees, its band. Apart from the first table, tables enter the diagram through
' AddRelationShipQueryTables, which links each to its parent, while getUniqueTablename and
' tableInDataSet give repeated tables numbered names. A nested command handler claims the
' designer's save and closing commands.
Option Explicit On
Option Strict Off
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.Utils
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.View.DatabaseSchemaView
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.View.QueryView
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.Design.MetadataTreeEditing
Imports ActiveDatabaseSoftware.ActiveQueryBuilder.Design
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner

Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Runs before the query builder drops a datasource. It removes the first ReportDataSet record
    ''' whose TableName matches the datasource name, ignoring case. Setting abort to True keeps the
    ''' table in the diagram.
    ''' </summary>
    Private Sub queryBuilderTables_DiagramObjectDeleting(ByVal query As ActiveDatabaseSoftware.ActiveQueryBuilder.UnionSubQuery, ByVal datasource As ActiveDatabaseSoftware.ActiveQueryBuilder.DataSource, ByRef abort As Boolean)
        ' Detaching the handler while it runs keeps changes it makes itself from re-entering it.
        ' It is reattached after the Try block, so also after a logged error.
        RemoveHandler queryBuilderTables.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
        Try
           

            Dim tableAttributes As TableInfoClass
            ' With no records there is nothing to remove, and abort keeps its incoming value, so
            ' the deletion goes ahead.
            If Me.Report.ReportDataSet = String.Empty Then

            Else
                Dim TableInfoArray As String() = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)

                tableAttributes = Nothing
                Dim delIdx As Integer = -1
                ' Stops at the first match, so tableAttributes then holds the matched record. When
                ' nothing matches, it holds the last record, but delIdx stays -1 and that case is
                ' skipped.
                For x As Integer = 0 To TableInfoArray.Length - 1
                    tableAttributes = New TableInfoClass(TableInfoArray(x))

                    If tableAttributes.TableName.ToUpper = datasource.DataSourceName.ToUpper Then
                        delIdx = x
                        Exit For
                    End If
                Next
                If delIdx = -1 Then
                    ' The table has no record in the data set, so there is nothing to remove.
                ElseIf tableAttributes.TableNameParent = String.Empty Then
                    ' A record with no TableNameParent is the top-level table. Aborting keeps both
                    ' the diagram and ReportDataSet unchanged.
                    MessageBox.Show("You can not remove the TOP level table. If you need to change this please create another report.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Error _
                                 , MessageBoxDefaultButton.Button1)
                    abort = True
                Else
                    Dim rptb As DetailReportBand = Nothing


                    ' The band is looked up by AliasName, or by TableName when there is no alias,
                    ' first among the report's own bands and then one level down inside the
                    ' parent's band. The code treats Nothing as not found.
                    rptb = CType(Me.Report.Bands(IIf(tableAttributes.AliasName = String.Empty, tableAttributes.TableName, tableAttributes.AliasName)), Global.DevExpress.XtraReports.UI.DetailReportBand)
                    If rptb Is Nothing Then
                        rptb = CType(Me.Report.Bands(tableAttributes.TableNameParent), Global.DevExpress.XtraReports.UI.DetailReportBand)
                        If Not rptb Is Nothing Then
                            rptb = CType(rptb.Bands(IIf(tableAttributes.AliasName = String.Empty, tableAttributes.TableName, tableAttributes.AliasName)), Global.DevExpress.XtraReports.UI.DetailReportBand)
                        End If

                    End If

                    If Not rptb Is Nothing Then


                        ' Yes removes the band and the record, No keeps the band but removes the
                        ' record, and Cancel keeps everything.
                        Dim dr As DialogResult = MessageBox.Show("A detail report band named '" & rptb.Name & "' was found on the report layout." + vbCr + vbCr + _
                                    "Remove the band from the layout also?", _
                                    "Impact Report Designer", _
                                    MessageBoxButtons.YesNoCancel, _
                                    MessageBoxIcon.Question _
                                        , MessageBoxDefaultButton.Button1)


                        Select Case dr
                            Case Windows.Forms.DialogResult.Yes

                                ' Removing the band from the designer host inside a transaction
                                ' lets the designer drop the component. It is then taken out of
                                ' Report.Bands only if it is still listed there.
                                Dim host As System.ComponentModel.Design.IDesignerHost = TryCast(DesignPanel.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), System.ComponentModel.Design.IDesignerHost)
                                Dim trans As System.ComponentModel.Design.DesignerTransaction = host.CreateTransaction("remove bands")
                                host.Container.Remove(rptb)
                                If Me.Report.Bands(rptb.Name) IsNot Nothing Then
                                    Me.Report.Bands.Remove(rptb)
                                End If

                                trans.Commit()

                                ' Disposed only after the commit, once neither the host nor the
                                ' report holds the band.
                                rptb.Dispose()
                                abort = False

                            Case Windows.Forms.DialogResult.No
                                abort = False

                            Case Windows.Forms.DialogResult.Cancel
                                ' Cancel aborts the diagram deletion as well, so the record stays
                                ' and the diagram and ReportDataSet remain matched.
                                abort = True
                        End Select
                    Else
                        ' With no band on the layout, only the record has to go.
                        abort = False
                    End If


                    If Not abort Then
                        ' Rebuild ReportDataSet without the deleted table's record; other
                        ' records of the same TableName, added under a numbered name, stay.
                        Dim newReportDataSet As String = String.Empty
                        For x As Integer = 0 To TableInfoArray.Length - 1
                            tableAttributes = New TableInfoClass(TableInfoArray(x))
                            If x <> delIdx Then
                                ' Every kept record is parsed and written out again with
                                ' getTableInfoString. For example, with records A, B and C and
                                ' delIdx 1, the result is A, then the delimiter, then C, with no
                                ' leading delimiter.
                                newReportDataSet = newReportDataSet + IIf(newReportDataSet = String.Empty, "", TableInfoClass.delimiterTable) + tableAttributes.getTableInfoString
                            End If
                        Next


                        Me.Report.ReportDataSet = newReportDataSet
                    End If
                End If
            End If
           

            ' Refreshes the table list after every path, including an abort.
            Me.usrListDataTables.RefreshUI()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "queryBuilderTables_DiagramObjectDeleting")
        End Try
        AddHandler queryBuilderTables.DiagramObjectDeleting, AddressOf queryBuilderTables_DiagramObjectDeleting
    End Sub
    ''' <summary>
    ''' Runs before a table is dropped onto the diagram. Except for the first table of an empty
    ''' report, it adds the table itself through AddRelationShipQueryTables and aborts the builder's
    ''' own add.
    ''' </summary>
    Private Sub queryBuilderTables_DiagramObjectAdding(ByVal fromObject As ActiveDatabaseSoftware.ActiveQueryBuilder.SQLFromSource, ByVal pos As System.Drawing.Point, ByRef abort As Boolean)
        RemoveHandler queryBuilderTables.DiagramObjectAdding, AddressOf queryBuilderTables_DiagramObjectAdding
        Try
            If Me.Report.ReportDataSet = String.Empty Then
                Select Case queryBuilderTables.QueryStatistics.UsedDatabaseObjects.Count
                    ' When the diagram is empty, abort is left alone, so the builder adds the
                    ' first table itself. No ReportDataSet record is written here.
                    Case 0
                    Case 1
                        ' With one table in the diagram, both sides link on that table's name plus
                        ' "ID". For example, an existing Contacts and a new Notes link on
                        ' ContactsID, under ACTDB.ACTTables.
                        Dim TableNamecolumn As String = queryBuilderTables.QueryStatistics.UsedDatabaseObjects(0).MetadataObject.NameStr

                        Dim TableName_New As String = fromObject.MetadataObject.NameStrNotQuoted
                        AddRelationShipQueryTables("ACTDB.ACTTables." + TableNamecolumn, TableNamecolumn + "ID", "ACTDB.ACTTables." + TableName_New, TableNamecolumn + "ID")
                        ' Aborted because AddRelationShipQueryTables has already put the table
                        ' into the diagram if it was missing.
                        abort = True
                    Case Else
                        ' With several tables, the user picks the parent, and the new table links
                        ' to it through its ParentEntityID column.
                        Dim attachForm As frmAttachToParent = New frmAttachToParent
                        For dbObjectIndex As Integer = 0 To queryBuilderTables.QueryStatistics.UsedDatabaseObjects.Count - 1
                            attachForm.ListBox1.Items.Add(queryBuilderTables.QueryStatistics.UsedDatabaseObjects(dbObjectIndex).MetadataObject.NameStr)
                        Next
                        Dim dr As DialogResult = attachForm.ShowDialog()
                        If dr = Windows.Forms.DialogResult.OK Then

                            Dim TableNamecolumn As String = attachForm.ListBox1.SelectedItem.ToString
                            Dim TableName_New As String = fromObject.MetadataObject.NameStrNotQuoted

                            AddRelationShipQueryTables("ACTDB.ACTTables." + TableNamecolumn, TableNamecolumn + "ID", "ACTDB.ACTTables." + fromObject.MetadataObject.NameStrNotQuoted, "ParentEntityID")

                            abort = True
                        Else
                            ' Cancelling the choice drops the add altogether.
                            abort = True
                        End If
                        attachForm.Dispose()
                End Select
            Else
                ' Once records exist, the new table becomes a child of an existing record and gets
                ' its own record and band.
                Dim TableInfoArray As String() = Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable)


                Dim ParentTable As String = String.Empty
                Dim newTablename As String = fromObject.MetadataObject.NameStrNotQuoted
                Dim newTableNameUnique As String = newTablename
                ' A single record is taken as the parent without asking.
                If TableInfoArray.Length = 1 Then
                    ParentTable = (New TableInfoClass(TableInfoArray(0))).TableName
                Else
                    ' The list shows each record's TableName, so repeated tables appear more than
                    ' once under the same name.
                    Dim attachForm As frmAttachToParent = New frmAttachToParent
                    For x As Integer = 0 To TableInfoArray.Length - 1
                        Dim TI As New TableInfoClass(TableInfoArray(x))

                        attachForm.ListBox1.Items.Add(TI.TableName)
                    Next
                    Dim dr As DialogResult = attachForm.ShowDialog()

                    If dr = Windows.Forms.DialogResult.OK Then
                        ParentTable = attachForm.ListBox1.SelectedItem.ToString
                    Else
                        ' An empty parent skips everything below, and abort is still set, so a
                        ' cancelled choice adds nothing.
                        ParentTable = String.Empty
                    End If
                    attachForm.Dispose()
                End If
                ' For example, when Notes and Notes1 are already TableNames or aliases, the new
                ' table's unique name is Notes2. The plain name still goes into the link and into
                ' TableName.
                newTableNameUnique = getUniqueTablename(newTablename, Me.Report.ReportDataSet.Split(TableInfoClass.delimiterTable))

                If Not ParentTable = String.Empty Then
                    ' Children of a parent that isParentACTEntity reports true for link on the
                    ' parent's name plus "ID". Other children link on ParentEntityID, and
                    ' RelationColumn below mirrors this choice.
                    If Data.isParentACTEntity(ParentTable) Then

                        AddRelationShipQueryTables(ParentTable, ParentTable + "ID", newTablename, ParentTable + "ID")

                    Else

                        AddRelationShipQueryTables(ParentTable, ParentTable + "ID", newTablename, "ParentEntityID")

                    End If


                    ' The constructor's arguments are set again by the assignments that follow,
                    ' along with the remaining fields.
                    Dim TI As New TableInfoClass("ACTLOGON", "OleDb.OleDbDataAdapter", String.Empty, newTableNameUnique, String.Empty)

                    TI.AliasName = newTableNameUnique
                    TI.Columns = newTableNameUnique + "ID"
                    TI.ConnectionString = "ACTLOGON"
                    TI.ConnectionType = "OleDb.OleDbDataAdapter"
                    TI.ColumnsGrouped = String.Empty
                    TI.ColumnsSorted = String.Empty
                    TI.ColumnsFilterDropDowns = True
                    TI.FilterEditor = String.Empty
                    TI.FilterString = String.Empty
                    ' For example, a parent Contacts and a unique name Notes2 give
                    ' Contacts.Notes2, the same path the ACT-entity band binds to.
                    TI.Datamember = ParentTable + "." + newTableNameUnique
                    If Data.isParentACTEntity(ParentTable) Then

                        TI.RelationColumn = ParentTable + "ID"
                    Else
                        TI.RelationColumn = "ParentEntityID"
                    End If

                    TI.RelationColumnParent = ParentTable + "ID"
                    TI.RelationConstraints = "TRUE"
                    TI.RelationParentFilter = "1"
                    TI.TableName = newTablename
                    TI.TableNameParent = ParentTable
                    TI.TableOrder = 0
                    ' ReportDataSet is not empty on this branch, so the delimiter is always needed
                    ' before the new record.
                    Me.Report.ReportDataSet = Me.Report.ReportDataSet + TableInfoClass.delimiterTable + TI.getTableInfoString

                   
                    Dim detailReportBand As DetailReportBand = Nothing
                    ' A band is built only when none with the unique name sits at the report's top
                    ' level.
                    detailReportBand = CType(Me.Report.Bands(newTableNameUnique), Global.DevExpress.XtraReports.UI.DetailReportBand)
                    If detailReportBand Is Nothing Then
                        ' Under a parent that isParentACTEntity reports true for, the new band
                        ' goes at the report's top level and binds to Parent.Unique.
                        If Data.isParentACTEntity(ParentTable) Then
                            Dim DetailReportBand1 As New DetailReportBand()
                            Dim DetailBand1 As New DetailBand()
                            Dim GroupHeaderBand1 As New GroupHeaderBand()
                            DetailReportBand1.Name = newTableNameUnique

                            DetailReportBand1.DataMember = ParentTable + "." + newTableNameUnique
                            DetailReportBand1.PrintOnEmptyDataSource = False

                            DetailBand1.Name = newTableNameUnique + "_details"
                            DetailBand1.HeightF = 20.0!


                            GroupHeaderBand1.Name = newTableNameUnique + "_header"
                            GroupHeaderBand1.HeightF = 20.0!


                            ' Each new DetailReportBand holds a DetailBand and a GroupHeaderBand,
                            ' each 20 units high, named after the unique name with _details and
                            ' _header.
                            DetailReportBand1.Bands.AddRange(New Band() {DetailBand1, GroupHeaderBand1})
                            Me.Report.Bands.AddRange(New Band() {DetailReportBand1})


                            ' Adding the three bands to the designer host under their names,
                            ' inside one transaction, makes the designer track them as components.
                            Dim host As System.ComponentModel.Design.IDesignerHost = TryCast(DesignPanel.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), System.ComponentModel.Design.IDesignerHost)
                            Dim trans As System.ComponentModel.Design.DesignerTransaction = host.CreateTransaction("add bands")

                            host.Container.Add(DetailReportBand1, DetailReportBand1.Name)
                            host.Container.Add(DetailBand1, DetailBand1.Name)
                            host.Container.Add(GroupHeaderBand1, GroupHeaderBand1.Name)

                            trans.Commit()


                        Else
                            ' Otherwise the band is nested inside the parent's own band, which
                            ' FindControl looks up by name at any depth.
                            Dim DetailReportBand1 As New DetailReportBand()
                            Dim DetailBand1 As New DetailBand()
                            Dim GroupHeaderBand1 As New GroupHeaderBand()

                            DetailReportBand1.Name = newTableNameUnique

                            ' The path extends the parent band's own DataMember. For example, a
                            ' parent band bound to A.B gives A.B.C for table C. This needs a band
                            ' named ParentTable somewhere on the report, at any depth. Without one,
                            ' this line throws, and the catch below logs the error after
                            ' ReportDataSet has already been extended.
                            DetailReportBand1.DataMember = CType(Me.Report.FindControl(ParentTable, True), DevExpress.XtraReports.UI.DetailReportBand).DataMember + "." + newTableNameUnique
                            DetailReportBand1.PrintOnEmptyDataSource = False


                            DetailBand1.Name = newTableNameUnique + "_details"
                            DetailBand1.HeightF = 20.0!


                            GroupHeaderBand1.Name = newTableNameUnique + "_header"
                            GroupHeaderBand1.HeightF = 20.0!


                            DetailReportBand1.Bands.AddRange(New Band() {DetailBand1, GroupHeaderBand1})
                            ' The same lookup as above, so it finds the same parent band that
                            ' supplied the DataMember.
                            CType(Me.Report.FindControl(ParentTable, True), DevExpress.XtraReports.UI.DetailReportBand).Bands.AddRange(New Band() {DetailReportBand1})


                            Dim host As System.ComponentModel.Design.IDesignerHost = TryCast(DesignPanel.GetService(GetType(System.ComponentModel.Design.IDesignerHost)), System.ComponentModel.Design.IDesignerHost)
                            Dim trans As System.ComponentModel.Design.DesignerTransaction = host.CreateTransaction("add bands")

                            host.Container.Add(DetailReportBand1, DetailReportBand1.Name)
                            host.Container.Add(DetailBand1, DetailBand1.Name)
                            host.Container.Add(GroupHeaderBand1, GroupHeaderBand1.Name)

                            trans.Commit()
                        End If


                    End If
                    ' Always aborted, because AddRelationShipQueryTables has already placed the
                    ' table.
                    abort = True
                Else
                    abort = True
                End If

            End If
            Me.usrListDataTables.RefreshUI()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "queryBuilder1_DiagramObjectAdding")
        End Try
        ' Reattached last, so tables added during the handler did not re-enter it.
        AddHandler queryBuilderTables.DiagramObjectAdding, AddressOf queryBuilderTables_DiagramObjectAdding
 
    End Sub
    ''' <summary>
    ''' Returns the first of Name, Name1, Name2, … whose name matches no record's TableName or
    ''' AliasName, ignoring case. Falls back to the plain name on error.
    ''' </summary>
    Private Function getUniqueTablename(ByVal ChildTableName As String, ByVal TableInfoArray As String()) As String
        Try
            Dim i As Integer = 0
            Dim newTableName As String = ChildTableName + IIf(i = 0, "", i.ToString)
            newTableName = ChildTableName + IIf(i = 0, "", i.ToString)

            ' Counts up from the plain name: Name, then Name1, Name2 and so on, until
            ' tableInDataSet no longer finds the candidate.
            Do While tableInDataSet(newTableName, TableInfoArray) = True
                i = i + 1

                newTableName = ChildTableName + IIf(i = 0, "", i.ToString)
            Loop
            Return newTableName
        Catch ex As Exception
            Utilities.LogError.Write(ex, "getUniqueTablename")

            Return ChildTableName
        End Try
    End Function
    ''' <summary>
    ''' True when any record's TableName or AliasName equals the name, ignoring case. An empty array gives False.
    ''' </summary>
    Private Function tableInDataSet(ByVal ChildTableName As String, ByVal TableInfoArray As String()) As Boolean


        ' Both checks ignore case: one compares upper-cased TableNames, the other compares
        ' AliasNames with OrdinalIgnoreCase.
        For x As Integer = 0 To TableInfoArray.Length - 1
            Dim TI As New TableInfoClass(TableInfoArray(x))
            If Not ChildTableName.ToUpper = TI.TableName.ToUpper AndAlso Not String.Equals(ChildTableName, TI.AliasName, StringComparison.OrdinalIgnoreCase) Then
                Continue For
            Else

                Return True
            End If

        Next
        Return False
    End Function
    ''' <summary>
    ''' Replaces the whole query with a single-table SELECT, which discards any tables and links
    ''' already in the diagram.
    ''' </summary>
    Private Sub AddTable(ByVal TableName As String)
        Try


            Me.queryBuilderTables.SQL = "SELECT * From " + TableName
            Me.queryBuilderTables.Refresh()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddTable")
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the parent and child tables are in the active union subquery's FROM clause,
    ''' adding each one that is missing, and then links every child instance to the parent on the
    ''' given columns.
    ''' </summary>
    Private Sub AddRelationShipQueryTables(ByVal TableNameParent As String, ByVal RelationColumnParent As String, ByVal ChildTableName As String, ByVal RelationColumnChild As String)
        Try
            ' Despite its name, QualifiedChildTable holds the parsed parent table name.
            Dim QualifiedChildTable As SQLQualifiedName = queryBuilderTables.SQLContext.ParseQualifiedName(TableNameParent)

            Dim QualifiedRelationColumnParent As SQLQualifiedName = queryBuilderTables.SQLContext.ParseQualifiedName(RelationColumnParent)


            Dim QualifiedTableName As SQLQualifiedName _
                = queryBuilderTables.SQLContext.ParseQualifiedName(ChildTableName)
            Dim QualifiedRelationColumnChild As SQLQualifiedName _
                = queryBuilderTables.SQLContext.ParseQualifiedName(RelationColumnChild)

            Dim query As UnionSubQuery = queryBuilderTables.ActiveSubQuery.ActiveUnionSubquery
            Dim clause As DatasourceGroup = query.FromClause


            Dim child_act_tables As New ArrayList
            ' FindTablesByDBName collects every instance of the table already in the FROM clause,
            ' so a table used twice gets two entries.
            clause.FindTablesByDBName(QualifiedTableName, child_act_tables)

            If child_act_tables.Count = 0 Then child_act_tables.Add(query.AddObject(QualifiedTableName, Nothing))

            Dim Parent_act_tables As New ArrayList
            clause.FindTablesByDBName(QualifiedChildTable, Parent_act_tables)
            If Parent_act_tables.Count = 0 Then Parent_act_tables.Add(query.AddObject(QualifiedChildTable, Nothing))
            Dim y As Integer
            ' y is never assigned, so every child instance links to the first parent instance.
            For x As Integer = 0 To child_act_tables.Count - 1
                Dim fieldChild As DataSource = CType(child_act_tables(x), DataSource)

                Dim fieldParent As DataSource = CType(Parent_act_tables(y), DataSource)


                ' The link uses the plain column strings, not the parsed column names.
                query.AddLink(fieldParent, RelationColumnParent, fieldChild, RelationColumnChild)

            Next

        Catch ex As Exception
            Utilities.LogError.Write(ex, "AddRelationShipQueryTables")
        End Try
    End Sub

    ''' <summary>
    ''' Aborts links made while the metadata tree is the builder's active control when the target
    ''' field is one of seven fixed names. Matching is exact and case-sensitive. Any other link goes
    ''' ahead.
    ''' </summary>
    Private Sub queryBuilderTables_LinkCreating(ByVal sender As QueryBuilder, ByVal unionSubQuery As UnionSubQuery, ByVal fromDatasource As DataSource, ByVal fromField As MetadataField, ByVal toDatasource As DataSource, ByVal toField As MetadataField, ByVal correspondingMetadataRelation As MetadataRelation, ByRef abort As Boolean)
        Try
            If TypeOf sender.ActiveControl Is MetadataTree Then
                Select Case toField.NameStr

                    Case "CREATE_DATE"
                        abort = True
                    Case "EDIT_DATE"
                        abort = True
                    Case "IS_PRIVATE"
                        abort = True
                    Case "PRIVATE"
                        abort = True
                    Case "LAST_EDITED_BY"
                        abort = True
                    Case "RECORD_CREATOR"
                        abort = True
                    Case "RECORD_MANAGER"
                        abort = True
                End Select
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "LinkOptions_Updated")
        End Try
    End Sub

    Private Sub chkSystemTables_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystemTables.CheckedChanged

        ' Reloads the metadata on every toggle of the check box.
        Me.FillMetadataContainer_queryBuilderTables()
    End Sub

    Private Sub frmReportDesigner_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Designer_Shown()
    End Sub

    ''' <summary>
    ''' Refreshed at the end of both diagram handlers so it reflects the new ReportDataSet.
    ''' </summary>
    Private usrListDataTables As CustomControls.usrListDataTables

    ''' <summary>
    ''' Command handler for the design panel that claims the SaveFile, SaveFileAs and Closing
    ''' commands.
    ''' </summary>
    Public Class SaveCommandHandler
        Implements ICommandHandler
        Public Sub New(ByVal panel As XRDesignPanel, ByVal CurrentReportsFolder As String, ByVal FilterControlContainer As DevExpress.XtraBars.Docking.ControlContainer)
            Me.panel = panel
            Me.CurrentReportsFolder = CurrentReportsFolder
            Me.FilterControlContainer = FilterControlContainer
        End Sub
        Private panel As XRDesignPanel
        Private CurrentReportsFolder As String
        Private FilterControlContainer As DevExpress.XtraBars.Docking.ControlContainer
        ''' <summary>
        ''' Does nothing for commands it does not claim. For claimed commands, handled follows
        ''' SaveReport's result.
        ''' </summary>
        Public Sub HandleCommand(ByVal command As DevExpress.XtraReports.UserDesigner.ReportCommand, ByVal args() As Object, ByRef handled As Boolean) Implements DevExpress.XtraReports.UserDesigner.ICommandHandler.HandleCommand
            If Not CanHandleCommand(command) Then
                Return
            End If
            ' SaveReport always returns True, so these three commands are always marked handled,
            ' and the designer's default save and closing handling does not run.
            If SaveReport() Then
                handled = True
            Else
                handled = False
            End If
        End Sub
        Public Function CanHandleCommand(ByVal command As DevExpress.XtraReports.UserDesigner.ReportCommand) As Boolean Implements DevExpress.XtraReports.UserDesigner.ICommandHandler.CanHandleCommand
            Return command = ReportCommand.SaveFile OrElse command = ReportCommand.SaveFileAs OrElse command = ReportCommand.Closing
        End Function
        ''' <summary>
        ''' Performs no work and reports success.
        ''' </summary>
        Private Function SaveReport() As Boolean
            Return True
        End Function
    End Class


End Class
