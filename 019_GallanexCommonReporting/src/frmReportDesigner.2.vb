' Loads either a saved query or a report into the designer form. Each load points the OLE DB
' metadata provider at the active connection and caches the ACT_COLUMNS catalogue in
' dtACT_COLUMNS. The connection is taken from the open report if there is one, otherwise from
' HostFramework, otherwise from CurrentConnectionString. Reports built from a table list get a
' SELECT generated by GetSelectFromDataSet, while other reports and saved queries restore their
' stored SQL and layout. FillMetadataContainer_queryBuilderTables rebuilds the query builder's
' table list from ACT_COLUMNS, and Form_Closing offers to save the query or report before the form
' closes.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Design
Imports System.Drawing.Printing
Imports System.Data.OleDb

Imports DevExpress.Data
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.Utils.Enums
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Diagram

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.UI

Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Filtering.Templates

Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Utils
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraRichEdit.Services

Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control

Imports DevExpress.XtraReports.Native
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraReports.Service
Imports DevExpress.XtraReports.Expressions
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.Wizards
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraReports.Native.LayoutAdjustment
Imports DevExpress.XtraReports.Native.ComponentModel
Imports DevExpress.XtraReports.ExpressionEditor
Imports DevExpress.XtraReports.Design.Toolbox
Imports DevExpress.XtraReports.Design.LineDirection
Imports DevExpress.XtraReports.Design.Commands
Imports DevExpress.XtraReports.Design.ComboBoxSelectors
Imports DevExpress.XtraReports.Design.Frames
Imports DevExpress.XtraReports.Design.Groups
Imports DevExpress.XtraReports.Design.WatermarkSupport

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner


Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Declared as Object, so members such as CurrentACTOLEDB2 are resolved by late binding at run
    ''' time. When it is Nothing, the form falls back to CurrentConnectionString, and closing
    ''' without a report prompts to save the query.
    ''' </summary>
    Private HostFramework As Object
    ''' <summary>
    ''' Fallback connection string, used when neither a report nor HostFramework is available.
    ''' CurrentDatabase is only passed to the OLE DB error dialog.
    ''' </summary>
    Private CurrentConnectionString As String
    Private CurrentDatabase As String

    ''' <summary>
    ''' Set in DesignPanel_DesignerHostLoaded from the designer host, which also attaches the
    ''' ComponentAdded handler to it.
    ''' </summary>
    Private componentChangeService As System.ComponentModel.Design.IComponentChangeService
    ''' <summary>
    ''' Cached rows of ACT_COLUMNS, reloaded by OpenQuery, OpenReport and the metadata fill. The
    ''' metadata fill filters these rows by PROVIDER_VIEWNAME to get each view's DISPLAYNAME fields.
    ''' </summary>
    Private dtACT_COLUMNS As DataTable


#Region "Query Dockpanel"
    ''' <summary>
    ''' Query being edited. Only the first row of its QueryFile table is read, for the QueryString
    ''' and QueryLayout columns.
    ''' </summary>
    Private odtQueryTable As Query

    ' this will open a query
    Public Sub OpenQuery(ByVal QueryFile As Query)
        Try
            ' The wait cursor is set here but is not reset anywhere in this method.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            odtQueryTable = QueryFile

            ' With a host present, its CurrentACTOLEDB2 connection feeds both the metadata
            ' provider and the ACT_COLUMNS cache. Otherwise both use CurrentConnectionString, so
            ' the provider and the cache always read the same database.
            If Not HostFramework Is Nothing Then
                Me.oledbMetadataProvider1.Connection = New OleDbConnection(HostFramework.CurrentACTOLEDB2)
                dtACT_COLUMNS = GetDataTable(HostFramework.CurrentACTOLEDB2, "SELECT  ACT_COLUMNS.*" _
                                             & " FROM  ACT_COLUMNS", _
                                        "ACT_COLUMNS")
            Else
                Me.oledbMetadataProvider1.Connection = New OleDbConnection(CurrentConnectionString)
                dtACT_COLUMNS = GetDataTable(CurrentConnectionString, "SELECT  ACT_COLUMNS.*" _
                                                 & " FROM  ACT_COLUMNS", _
                                            "ACT_COLUMNS")
            End If

            ' Query mode: the query ribbon page replaces the tables page.
            Me.RibbonPageTables.Visible = False
            Me.RibbonPageQuery.Visible = True

            ' If QueryFile has no rows, Rows(0) throws. That exception falls to the general
            ' handler and is only logged, so the builder keeps its previous SQL.
            Me.QueryBuilder1.SQL = odtQueryTable.QueryFile.Rows(0)("QueryString")
            Me.QueryBuilder1.LayoutSQL = odtQueryTable.QueryFile.Rows(0)("QueryLayout")
        Catch sqlEx As OleDbException
            ' An OLE DB failure shows the error dialog with the ACT_COLUMNS statement and the
            ' current database. Choosing Yes mails the exception and the statement.
            With New frmErrorACTOLEDB(sqlEx, _
                                  "SELECT  ACT_COLUMNS.*" _
                                   & " FROM  ACT_COLUMNS", CurrentDatabase)

                If .ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then
                    Email.SendEmailviaOutLookSQL(sqlEx, _
                                  "SELECT  ACT_COLUMNS.*" _
                                   & " FROM  ACT_COLUMNS")
                End If
            End With
        Catch ex As Exception
            ' Any other failure is written to the log only, tagged with the method name, and the
            ' user sees no message.
            LogError.Write(ex, "FrmDesignerRibbon:OpenQuery")
        End Try
    End Sub
#End Region

#Region "Report Dockpanel"
    ' this will open a report
    Public Sub OpenReport(ByVal Report As XtraReportACT)
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The controller opens the report first. The lines that follow read the connection,
            ' database and query through Me.Report, while the branch tests further down read the
            ' Report parameter.
            Me.XrDesignMdiController1.OpenReport(Report)
            Me.RepxFileName = Report.ReportPath
            Me.oledbMetadataProvider1.Connection = New OleDbConnection(Me.Report.CurrentConnectionString)

            dtACT_COLUMNS = GetDataTable(Me.Report.CurrentConnectionString, "SELECT  ACT_COLUMNS.*" _
                                        & " FROM  ACT_COLUMNS", _
                               "ACT_COLUMNS")

            ' When no table list is stored, the saved query string is passed through
            ' CleanQueryString, together with the query builder and a zero argument, and the
            ' result replaces it before the data set is built.
            If Report.ReportDataSet = String.Empty Then _
                Me.Report.QueryString = CleanQueryString(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, _
                                                         Me.Report.ReportDataSet, _
                                                         Me.Report.QueryString, _
                                                         Me.Report.QueryTableName, _
                                                         Me.QueryBuilder1, 0)

            ' Both modes get their data from GetDataSet using the report's connection, table list,
            ' query and table name. The result becomes the report's DataSource.
            Me.Report.DataSource = GetDataSet(Me.Report.CurrentConnectionString, Me.Report.CurrentDatabase, _
                                              Me.Report.ReportDataSet, _
                                              Me.Report.QueryString, _
                                              Me.Report.QueryTableName, True, True)

            ' A non-empty ReportDataSet marks table-list mode. The tables page is shown, the split
            ' container's second panel is collapsed, the criteria list is hidden and the builder's
            ' SQL is generated from the list.
            If Report.ReportDataSet <> String.Empty Then
                Me.RibbonPageTables.Visible = True
                Me.RibbonPageQuery.Visible = False
                Me.pnlContainerFillQuery.Panel2Collapsed = True
                Me.QueryBuilder1.CriteriaListOptions.CriteriaListVisible = False
                Me.QueryBuilder1.SQL = GetSelectFromDataSet()
            Else
                ' Query mode restores the stored layout first and then the stored SQL text.
                Me.RibbonPageTables.Visible = False
                Me.RibbonPageQuery.Visible = True
                Me.QueryBuilder1.LayoutSQL = Report.QueryLayout
                Me.QueryBuilder1.SQL = Report.QueryString
            End If
        Catch sqlEx As OleDbException
            ' The Using block disposes the dialog after it closes, whichever button was chosen.
            Using frmError As New frmErrorACTOLEDB(sqlEx, _
                                  "SELECT  ACT_COLUMNS.*" _
                                   & " FROM  ACT_COLUMNS", CurrentDatabase)

                If frmError.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then
                    Email.SendEmailviaOutLookSQL(sqlEx, _
                                  "SELECT  ACT_COLUMNS.*" _
                                   & " FROM  ACT_COLUMNS")
                End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "FrmDesignerRibbon:OpenReport")
        End Try
    End Sub
    ''' <summary>
    ''' Runs when a design panel loads. It swaps the designer's mouse-target service for
    ''' MyMouseTargetService, removing the existing registration first so that the replacement is
    ''' registered under the same service type.
    ''' </summary>
    Private Sub XrDesignMdiController1_DesignPanelLoaded(ByVal sender As System.Object, _
                                                            ByVal e As DevExpress.XtraReports.UserDesigner.DesignerLoadedEventArgs)

        e.DesignerHost.RemoveService(GetType(DevExpress.XtraReports.Design.MouseTargets.IMouseTargetService))

        Dim mts As MyMouseTargetService = New MyMouseTargetService(e.DesignerHost)
        e.DesignerHost.AddService(GetType(DevExpress.XtraReports.Design.MouseTargets.IMouseTargetService), mts)

    End Sub
    ''' <summary>
    ''' Builds a SELECT from the report's table list. Each entry, split on
    ''' TableInfoClass.delimiterTable, is parsed by TableInfoClass into a table name, a
    ''' comma-separated column list and optional parent relation columns. All names are wrapped in
    ''' square brackets. On error the exception is logged and an empty string is returned.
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

                ' The separator is added only after the first item, so the tables CONTACT and
                ' HISTORY give "[CONTACT], [HISTORY]". IIf evaluates both of its branches before
                ' choosing one.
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

                ' Column names are used exactly as split, without trimming. A list such as "A, B"
                ' would therefore produce "[ B]", so the stored list must not contain spaces after
                ' the commas.
                Dim cols As String() = Split(tableInfo.Columns, ",")
                For Each c As String In cols
                    ColumnString = IIf(ColumnString = String.Empty, ColumnString, ColumnString + ", ") _
                                    + "[" + tableInfo.TableName + "].[" + c + "]"
                Next
                ' Counts the processed entries; the count is not read later.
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
        ' Reached only when the Try block fails, because the success path returns earlier.
        Return String.Empty
    End Function
#End Region

#Region "Form Events"
    ''' <summary>
    ''' A DialogResult of Yes closes the form with no prompt. Without a report, the form is in query
    ''' mode and asks about saving only when there is no host; it then sets DialogResult to OK. With
    ''' a report, it asks only when the design panel reports unsaved changes.
    ''' </summary>
    Private Sub Form_Closing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Yes Then Exit Sub
            If Me.Report Is Nothing Then
                If HostFramework Is Nothing Then
                    Dim r As DialogResult = DialogResult.None
                    ' Yes saves the query, No closes without saving, and Cancel sets e.Cancel to
                    ' keep the form open. Yes is the default button here.
                    r = MessageBox.Show("Save changes before closing?", _
                                        "Query Builder", _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, _
                                          MessageBoxDefaultButton.Button1)

                    Select Case r
                        Case Windows.Forms.DialogResult.Yes
                            SaveQuery()
                        Case Windows.Forms.DialogResult.No
                        Case Windows.Forms.DialogResult.Cancel
                            e.Cancel = True
                    End Select
                End If
                Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Else
                ' UpdateReport runs before the changed-state test on every close that has a
                ' report.
                UpdateReport()
                If Me.DesignPanel.ReportState = ReportState.Changed Then
                    Dim r As DialogResult = DialogResult.None
                    ' The report prompt makes No the default button (Button2), unlike the query
                    ' prompt, so pressing Enter closes without saving.
                    r = MessageBox.Show("Save changes to the report?", My.Application.Info.ProductName, _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, _
                                          MessageBoxDefaultButton.Button2)

                    Select Case r
                        Case Windows.Forms.DialogResult.Yes
                            SaveReport()
                        Case Windows.Forms.DialogResult.No
                        Case Windows.Forms.DialogResult.Cancel
                            e.Cancel = True
                    End Select
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing")
        End Try
    End Sub
    ''' <summary>
    ''' Runs after the designer host loads. Every load adds another ComponentAdded handler to the
    ''' change service held in componentChangeService.
    ''' </summary>
    Private Sub DesignPanel_DesignerHostLoaded(ByVal sender As Object, ByVal e As DevExpress.XtraReports.UserDesigner.DesignerLoadedEventArgs)
        Try
            Dim host As IDesignerHost = DesignPanel.GetService(GetType(IDesignerHost))

            componentChangeService = host.GetService(GetType(IComponentChangeService))
            AddHandler componentChangeService.ComponentAdded, _
                AddressOf componentChangeService_ComponentAdded
        Catch ex As Exception
            LogError.Write(ex, "DesignerHostLoaded")
        End Try
    End Sub
#End Region

#Region "Retrieve Metadata from DB"
    ''' <summary>
    ''' Clears the query builder's metadata and refills it. Each distinct PROVIDER_VIEWNAME in
    ''' ACT_COLUMNS becomes a table under "ACTTables" in "ACTDB", with that view's DISPLAYNAME
    ''' values as fields. The connection source follows the same report, then host, then fallback
    ''' order as the open methods.
    ''' </summary>
    Public Sub FillMetadataContainer_queryBuilderTables()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Me.QueryBuilder1.MetadataContainer.Clear()

            If Not Me.Report Is Nothing Then
                dtACT_COLUMNS = GetDataTable(Me.Report.CurrentConnectionString, "SELECT  ACT_COLUMNS.*" _
                                           & " FROM  ACT_COLUMNS", _
                                  "ACT_COLUMNS")
            ElseIf Not HostFramework Is Nothing Then
                dtACT_COLUMNS = GetDataTable(HostFramework.CurrentACTOLEDB2, "SELECT  ACT_COLUMNS.*" _
                                             & " FROM  ACT_COLUMNS", _
                                        "ACT_COLUMNS")
            Else
                dtACT_COLUMNS = GetDataTable(CurrentConnectionString, "SELECT  ACT_COLUMNS.*" _
                                             & " FROM  ACT_COLUMNS", _
                                        "ACT_COLUMNS")

            End If

            ' This empty table is replaced by the GetDataTable result in every branch below.
            Dim dtACT_TABLES As New DataTable("PROVIDER_VIEWNAME")
            If Not Me.Report Is Nothing Then
                ' Returns one row per view name, in alphabetical order, so tables are added to the
                ' builder in that order.
                dtACT_TABLES = GetDataTable(Me.Report.CurrentConnectionString, "SELECT DISTINCT " & "PROVIDER_VIEWNAME" _
                                           & " FROM ACT_COLUMNS" _
                                           & " ORDER BY " & "PROVIDER_VIEWNAME", _
                                      "PROVIDER_VIEWNAME")
            ElseIf Not HostFramework Is Nothing Then
                dtACT_TABLES = GetDataTable(HostFramework.CurrentACTOLEDB2, "SELECT DISTINCT " & "PROVIDER_VIEWNAME" _
                                          & " FROM ACT_COLUMNS" _
                                          & " ORDER BY " & "PROVIDER_VIEWNAME", _
                                     "PROVIDER_VIEWNAME")
            Else

                dtACT_TABLES = GetDataTable(CurrentConnectionString, "SELECT DISTINCT " & "PROVIDER_VIEWNAME" _
                                           & " FROM ACT_COLUMNS" _
                                           & " ORDER BY " & "PROVIDER_VIEWNAME", _
                                      "PROVIDER_VIEWNAME")
            End If

            For Each rowTables As DataRow In dtACT_TABLES.Rows
                ' Upper-casing makes the view name match the upper-case literals in the Select
                ' Case below, and the same upper-case name is used in the row filter.
                Dim PROVIDER_VIEWNAME As String = rowTables("PROVIDER_VIEWNAME").ToString.ToUpper

                ' Without a report, every view is added with only its own DISPLAYNAME fields.
                If Me.Report Is Nothing Then
                    Dim MetadataTable As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject = _
                               Me.QueryBuilder1.MetadataContainer.AddTable("ACTTables", PROVIDER_VIEWNAME, False, "ACTDB")
                    ' Single quotes are doubled so the name stays one literal in the DataTable
                    ' filter expression. For example, O'NEIL becomes the filter (PROVIDER_VIEWNAME
                    ' = 'O''NEIL').
                    For Each columnrow As DataRow In _
                        dtACT_COLUMNS.Select("(" _
                                             & "PROVIDER_VIEWNAME" _
                                             & " = '" _
                                             & PROVIDER_VIEWNAME.Replace("'", "''") _
                                             & "')")
                        MetadataTable.Fields.AddField(columnrow("DISPLAYNAME"))
                    Next
                Else
                    ' Select Case True runs the first Case whose expression is True. ACCESSOR and
                    ' every name listed in the next Case are skipped, and only names that match
                    ' nothing reach Case Else.
                    Select Case True
                        Case PROVIDER_VIEWNAME = "ACCESSOR"
                        ' StartsWith("CONTACT") and the other bare prefixes already cover the
                        ' underscore forms. Any name beginning with CONTACT, COMPANY, GROUP or
                        ' OPPORTUNITY is therefore skipped, for example CONTACT itself or
                        ' GROUP_MEMBER.
                        Case PROVIDER_VIEWNAME = "ACT_COLUMNS" _
                            , PROVIDER_VIEWNAME = "ACT_DATABASE_CONFIG" _
                            , PROVIDER_VIEWNAME = "ACT_FOREIGN_KEYS" _
                            , PROVIDER_VIEWNAME = "ACT_LOCALSTRING" _
                            , PROVIDER_VIEWNAME = "ACT_PRIMARY_KEYS" _
                            , PROVIDER_VIEWNAME = "ACT_TABLES" _
                            , PROVIDER_VIEWNAME.StartsWith("CONTACT_"), PROVIDER_VIEWNAME.StartsWith("COMPANY_"), PROVIDER_VIEWNAME.StartsWith("GROUP_"), PROVIDER_VIEWNAME.StartsWith("OPPORTUNITY_") _
                            , PROVIDER_VIEWNAME.StartsWith("CONTACT"), PROVIDER_VIEWNAME.StartsWith("COMPANY"), PROVIDER_VIEWNAME.StartsWith("GROUP"), PROVIDER_VIEWNAME.StartsWith("OPPORTUNITY") _
                            , PROVIDER_VIEWNAME = "SYNC_DATABASE" _
                            , PROVIDER_VIEWNAME = "SYNC_DBMAP_INFORMATION" _
                            , PROVIDER_VIEWNAME = "SYNC_DBMAP_INFORMATION_HISTORY" _
                            , PROVIDER_VIEWNAME = "SYNC_DBMAP_SESSION" _
                            , PROVIDER_VIEWNAME = "SYNC_LOG_ADD" _
                            , PROVIDER_VIEWNAME = "SYNC_LOG_DELETE" _
                            , PROVIDER_VIEWNAME = "SYNC_LOG_EXCEPTION" _
                            , PROVIDER_VIEWNAME = "SYNC_LOG_FILE" _
                            , PROVIDER_VIEWNAME = "SYNC_LOG_UPDATE" _
                            , PROVIDER_VIEWNAME = "SYNC_SUBSCRIPTION" _
                            , PROVIDER_VIEWNAME = "SYNCSET" _
                            , PROVIDER_VIEWNAME = "SYNCSET_ACCESSOR" _
                            , PROVIDER_VIEWNAME = "ACTIVITY_TYPE" _
                            , PROVIDER_VIEWNAME = "TOOLKITEXTENDED_ACTV" _
                            , PROVIDER_VIEWNAME = "GALLANEX_RELATION" _
                            , PROVIDER_VIEWNAME = "HISTORY_TYPE" _
                            , PROVIDER_VIEWNAME = "LOGON_HISTORY" _
                            , PROVIDER_VIEWNAME = "MY_RECORD_CONTACT" _
                            , PROVIDER_VIEWNAME = "MY_RECORD" _
                            , PROVIDER_VIEWNAME = "PICKLIST" _
                            , PROVIDER_VIEWNAME = "PICKLIST_ITEM" _
                            , PROVIDER_VIEWNAME = "PROCESS" _
                            , PROVIDER_VIEWNAME = "STAGE" _
                            , PROVIDER_VIEWNAME = "PRODUCT" _
                            , PROVIDER_VIEWNAME = "PRODUCT_SERVICE" _
                            , PROVIDER_VIEWNAME = "RESOURCE" _
                            , PROVIDER_VIEWNAME = "SECONDARY_CONTACT" _
                            , PROVIDER_VIEWNAME = "TEAM" _
                            , PROVIDER_VIEWNAME = "TEAM_USER" _
                            , PROVIDER_VIEWNAME = "USER"
                        ' Remaining views get their DISPLAYNAME fields followed by four ID fields.
                        ' A view named HISTORY, for example, lists its own columns and then
                        ' CONTACTID, COMPANYID, GROUPID and OPPORTUNITYID, whether or not
                        ' ACT_COLUMNS lists them too.
                        Case Else
                            Dim MetadataTable As ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject = _
                                    Me.QueryBuilder1.MetadataContainer.AddTable("ACTTables", PROVIDER_VIEWNAME, False, "ACTDB")
                            For Each columnrow As DataRow In _
                                dtACT_COLUMNS.Select("(" _
                                                     & "PROVIDER_VIEWNAME" _
                                                     & " = '" _
                                                     & PROVIDER_VIEWNAME.Replace("'", "''") _
                                                     & "')")
                                MetadataTable.Fields.AddField(columnrow("DISPLAYNAME"))
                            Next
                            MetadataTable.Fields.AddField("CONTACTID")
                            MetadataTable.Fields.AddField("COMPANYID")
                            MetadataTable.Fields.AddField("GROUPID")
                            MetadataTable.Fields.AddField("OPPORTUNITYID")
                    End Select
                End If
            Next
        Catch sqlEx As OleDbException
            ' Every OLE DB failure in this method, including one on the ACT_COLUMNS load, is
            ' reported with the DISTINCT view-name statement.
            With New frmErrorACTOLEDB(sqlEx, _
                      "SELECT DISTINCT " & "PROVIDER_VIEWNAME" _
                       & " FROM ACT_COLUMNS" _
                      & " ORDER BY " & "PROVIDER_VIEWNAME", CurrentDatabase)

                If .ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes Then
                    Email.SendEmailviaOutLookSQL(sqlEx, _
                          "SELECT DISTINCT " & "PROVIDER_VIEWNAME" _
                           & " FROM ACT_COLUMNS" _
                          & " ORDER BY " & "PROVIDER_VIEWNAME")
                End If
            End With
        Catch ex As Exception
            ' Non-OLE DB failures are only logged, under the tag qbMetadataLoaded, and the
            ' container keeps whatever tables were added before the error.
            LogError.Write(ex, "qbMetadataLoaded")
        End Try
    End Sub
#End Region

#Region "Properties"

#Region "XRDesignMdiController1"
    ''' <summary>
    ''' Opens reports in OpenReport and raises DesignPanelLoaded, where the mouse-target service is
    ''' replaced.
    ''' </summary>
    Friend WithEvents XrDesignMdiController1 As DevExpress.XtraReports.UserDesigner.XRDesignMdiController
#End Region

#Region "RibbonPageTables"
    Friend WithEvents RibbonPageTables As DevExpress.XtraBars.Ribbon.RibbonPage
#End Region

#Region "RibbonPageQuery"
    Friend WithEvents RibbonPageQuery As DevExpress.XtraBars.Ribbon.RibbonPage
#End Region

#Region "pnlContainerFillQuery"
    ''' <summary>
    ''' In table-list mode, OpenReport collapses its second panel.
    ''' </summary>
    Friend WithEvents pnlContainerFillQuery As System.Windows.Forms.SplitContainer
#End Region

#Region "QueryBuilder1"
    ''' <summary>
    ''' OpenQuery and OpenReport set its SQL and LayoutSQL, and the metadata fill rebuilds its
    ''' MetadataContainer.
    ''' </summary>
    Private WithEvents QueryBuilder1 As ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder
#End Region

#Region "oledbMetadataProvider1"
    ''' <summary>
    ''' Its Connection is replaced with a new OleDbConnection each time a query or report is opened.
    ''' </summary>
    Private WithEvents oledbMetadataProvider1 As ActiveDatabaseSoftware.ActiveQueryBuilder.OLEDBMetadataProvider
#End Region

#Region "Button1"
    Friend WithEvents Button1 As System.Windows.Forms.Button
#End Region
#End Region

End Class
