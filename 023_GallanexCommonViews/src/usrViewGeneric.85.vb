' Creates, duplicates and opens alert report files for the entity list shown in this control's
' grid. AlertOpenEditor is the entry point: it shows the alert list dialog and, by its result,
' routes to AlertEdit, AlertDuplicate or AlertCreate. AlertCreate builds a default name with
' ReportUniqueName, asks for a final name, builds the report from ReprtTableInformation and
' ReportSelectString, saves it as a .repx file under ReportPath, registers it through AlertAdd and
' opens it with AlertEdit. The SQLCurrent fields are shared with the rest of the class, and
' ReportSelectString rewrites them in place, so later reads see the normalized text.
#Region " Imports "
Imports System.Windows.Forms
Imports System.Collections
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.Serialization
Imports System.IO
Imports System.Linq
Imports System.Data.OleDb
Imports Gallanex.Common.UI
Imports System.Drawing
Imports Janus.Windows.GridEX
Imports Janus.Windows.FilterEditor
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Act.Framework
Imports Gallanex.Common.Classes.ACTData
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Activities
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports System.Xml
Imports DevExpress.XtraCharts
Imports DevExpress.Drawing
Imports Gallanex.Common.Reporting.Designer
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Utilities
#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Variables "

#End Region

#Region " Reports "

    ''' <summary>
    ''' Builds a default alert file name from the entity, the current tab context, the date range,
    ''' the chosen users and every non-empty visible filter-row value, then adds the .repx
    ''' extension. The filter text only makes the name distinct; it is never run as SQL.
    ''' </summary>
    Private Function ReportUniqueName() As String

        Dim sWHERE As String = ""                       ' WHERE String
        ' Filter-row values are read only when the grid is in automatic filter mode; otherwise the
        ' name has no filter part.
        If usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
            Dim iCurrentRow As Integer = usrGridExGeneric.GridEX.Row
            usrGridExGeneric.GridEX.Row = -2
            For Each Col As GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                If Col.Column.Visible = True Then
                    Dim Arg As Object = usrGridExGeneric.GridEX.GetValue(Col.Column)
                    ' A DBNull filter cell becomes an empty string, so the cast below does not
                    ' fail and the empty filter is skipped.
                    If Arg Is DBNull.Value Then Arg = String.Empty
                    If String.IsNullOrEmpty(CType(Arg, String)) = True Then
                    Else
                        Dim sWhereItem As String = StripInvalidCharacters(Col.Column.DataMember.Replace(EntityName.ToUpper & " ", "")) & " " & Col.Column.FilterRowComparison.ToString & " '" & StripInvalidCharacters(usrGridExGeneric.GridEX.GetValue(Col.Column).ToString.ToUpper) & "'"
                        ' Numeric columns get the value unquoted and every other type gets it in
                        ' single quotes. For a column "CONTACT City" on entity Contact, the
                        ' "CONTACT " prefix is removed, so a filter of boston gives City, the
                        ' comparison's enum name, then 'BOSTON', before StripInvalidCharacters
                        ' runs.
                        If Col.Column.DataTypeCode = TypeCode.Decimal Or Col.Column.DataTypeCode = TypeCode.Double Or Col.Column.DataTypeCode = TypeCode.Int16 Or Col.Column.DataTypeCode = TypeCode.Int32 Or Col.Column.DataTypeCode = TypeCode.Int64 Then sWhereItem = StripInvalidCharacters(Col.Column.DataMember.Replace(EntityName.ToUpper & " ", "")) & " " & Col.Column.FilterRowComparison.ToString() & " " & StripInvalidCharacters(usrGridExGeneric.GridEX.GetValue(Col.Column).ToString.ToUpper) & "" Else sWhereItem = StripInvalidCharacters(Col.Column.DataMember.Replace(EntityName.ToUpper & " ", "")) & " " & Col.Column.FilterRowComparison.ToString & " '" & StripInvalidCharacters(usrGridExGeneric.GridEX.GetValue(Col.Column).ToString.ToUpper) & "'"

                        ' Each filter item is added with one leading space and no joining word,
                        ' which keeps the result readable as part of a file name.
                        sWHERE = sWHERE & " " & sWhereItem
                    End If
                End If
            Next
            usrGridExGeneric.GridEX.Row = iCurrentRow

        End If

        Dim sFilename As String
        ' This default has the same shape as the Case Else branch, so tab modes not listed below
        ' still get a name.
        sFilename = EntityName.ToUpper & " " & GridEX_DateRange.SelectedItems(0).ToUpper & ReportSelectedUser() & sWHERE
        ' Myself, Company, Group and Opportunity modes put the current record's name after the
        ' entity. In Company mode with company X, entity Contact and one selected user, the name
        ' is "CONTACT X", the upper-cased date range, then the user key and the filters, passed
        ' through ProperCase.
        Select Case EntityTabMode
            Case GallanexEnumorators.EntityTabMode.Myself
                sFilename = EntityName.ToUpper & " " & HostApplication.ApplicationState.CurrentContact.FullName & " " & GridEX_DateRange.SelectedItems(0).ToUpper & ReportSelectedUser() & sWHERE
            Case GallanexEnumorators.EntityTabMode.Company
                sFilename = EntityName.ToUpper & " " & HostApplication.ApplicationState.CurrentCompany.Name & " " & GridEX_DateRange.SelectedItems(0).ToUpper & ReportSelectedUser() & sWHERE
            Case GallanexEnumorators.EntityTabMode.Group
                sFilename = EntityName.ToUpper & " " & HostApplication.ApplicationState.CurrentGroup.Name & " " & GridEX_DateRange.SelectedItems(0).ToUpper & ReportSelectedUser() & sWHERE
            Case GallanexEnumorators.EntityTabMode.Opportunity
                sFilename = EntityName.ToUpper & " " & HostApplication.ApplicationState.CurrentOpportunity.Name & " " & GridEX_DateRange.SelectedItems(0).ToUpper & ReportSelectedUser() & sWHERE
            Case Else
                sFilename = EntityName.ToUpper & " " & GridEX_DateRange.SelectedItems(0).ToUpper & ReportSelectedUser() & sWHERE
        End Select
        sFilename = ProperCase(sFilename) & ".repx"
        Return sFilename

    End Function
    ''' <summary>
    ''' Turns the user selection into a name fragment by counting the enabled entries in AryUsers.
    ''' </summary>
    Private Function ReportSelectedUser() As String

        'get the list of selected users
        Try
            Dim iSelected As Integer = 0
            Dim sSelected As String = ""
            For Each myGridEXFormatCondition As myGridEXFormatCondition In Me.AryUsers
                If myGridEXFormatCondition.Enabled = True Then
                    sSelected = myGridEXFormatCondition.Key
                    iSelected = iSelected + 1
                End If
            Next
            ' The single-user check runs before the all-users check. With one user in the list and
            ' that user enabled, the result is " " plus the key, not an empty string.
            If iSelected = 1 Then Return " " & sSelected
            ' An empty string is returned when every user is enabled. That includes an empty list,
            ' where 0 equals Count. If no users are enabled in a non-empty list, the result is "
            ' Multiple users".
            If iSelected = Me.AryUsers.Count Then Return ""
            Return " Multiple users"

        Catch ex As Exception
            LogError.Write(ex, "ReportSelectedUser")
        End Try

        Return 0

    End Function
    ''' <summary>
    ''' Builds the report query from the shared SQLCurrent parts, adding any missing keyword to
    ''' those fields in place. Callers that read SQLCurrentWhere after this call see it with its
    ''' "WHERE " prefix.
    ''' </summary>
    Private Function ReportSelectString() As String

        Dim sSelect As String = String.Empty
        If SQLCurrentSelect.ToUpper.StartsWith("SELECT ") = False Then SQLCurrentSelect = "SELECT " & SQLCurrentSelect
        If SQLCurrentFrom.ToUpper.StartsWith("FROM ") = False Then SQLCurrentFrom = "FROM " & SQLCurrentFrom
        ' An empty WHERE or ORDER part stays empty, so no bare keyword ends up in the query.
        If SQLCurrentWhere <> String.Empty Then If SQLCurrentWhere.ToUpper.StartsWith("WHERE ") = False Then SQLCurrentWhere = "WHERE " & SQLCurrentWhere
        If SQLCurrentOrder <> String.Empty Then If SQLCurrentOrder.ToUpper.StartsWith("ORDER BY ") = False Then SQLCurrentOrder = "ORDER BY " & SQLCurrentOrder

        ' For the Activity table, the select list comes from the grid columns and the WHERE text
        ' from the filter editor's current condition. Any earlier select, from and where values
        ' are replaced.
        If HostTableName = ACTData.ACTTableName.Activity Then
            SQLCurrentSelect = GetSelectGroupbyStringfromGridExUnifiedv6(False, False, False, False, False)
            SQLCurrentFrom = "FROM ACTIVITY "
            SQLCurrentWhere = "WHERE " & SQLWhereStringfromUI(ConvertFilterConditionToString(FilterEditorJanus.FilterCondition, True))
        End If
        ' Parts are joined with single spaces and SQLGroupBy goes in as it stands. For example,
        ' select "A, B", from "CONTACT" and an empty WHERE give "SELECT A, B FROM CONTACT"
        ' followed by the group and order text.
        sSelect = SQLCurrentSelect & " " & SQLCurrentFrom & " " & SQLCurrentWhere & " " & SQLGroupBy & " " & SQLCurrentOrder
        Return sSelect

    End Function

    ''' <summary>
    ''' Encodes one table description for the report builder as 16 values joined by
    ''' TableInfoClass.delimiterProperty: table name, adapter type, title, entity, groups, database,
    ''' owner, description, where, then seven calculated-field slots.
    ''' </summary>
    Public ReadOnly Property ReprtTableInformation() As String
        Get
            ReprtTableInformation = String.Empty

            Dim DataTableInfo As String = "ACTLOGON"
            Dim DataAdapterInfo As String = "OleDb.OleDbDataAdapter"
            Dim TitleInfo As String = String.Empty
            Dim EntityInfo As String = String.Empty
            Dim GroupsInfo As String = String.Empty
            Dim DatabaseInfo As String = String.Empty
            Dim OwnerInfo As String = String.Empty
            Dim DescriptionInfo As String = String.Empty
            Dim WhereInfo As String = String.Empty
            Dim CalcFieldsInfo1 As String = "0"
            Dim CalcFieldsInfo2 As String = String.Empty
            Dim CalcFieldsInfo3 As String = String.Empty
            Dim CalcFieldsInfo4 As String = String.Empty
            Dim CalcFieldsInfo5 As String = "TRUE"
            Dim CalcFieldsInfo6 As String = String.Empty
            Dim CalcFieldsInfo7 As String = String.Empty

            DataTableInfo = "ACTLOGON"  'the data table name
            DataAdapterInfo = "OleDb.OleDbDataAdapter"  'OleDb.OleDbDataAdapter OR MySql.Data.MySqlClient.MySqlDataAdapter OR System.Data.SqlClient.SqlDataAdapter

            TitleInfo = String.Empty
            EntityInfo = ""
            GroupsInfo = ""
            DatabaseInfo = String.Empty
            OwnerInfo = String.Empty
            DescriptionInfo = String.Empty
            WhereInfo = ""

            ' Only slots two and three carry grid-dependent data, the chosen fields and the
            ' grouping fields. Slot one stays "0" and slot five stays "TRUE".
            CalcFieldsInfo2 = ReportSelectedFields()
            CalcFieldsInfo3 = ReportGroupFields()
            CalcFieldsInfo4 = ""
            CalcFieldsInfo5 = "TRUE"
            CalcFieldsInfo6 = String.Empty
            CalcFieldsInfo7 = String.Empty

            EntityInfo = EntityName
            ' The entity name and the host's current database are the only other values that come
            ' from the running view.
            DatabaseInfo = Me.HostFramework.CurrentDatabase
            TitleInfo = String.Empty

            ReprtTableInformation = ReprtTableInformation &
                 (IIf(ReprtTableInformation = String.Empty, String.Empty, TableInfoClass.delimiterTable)) &
                  DataTableInfo & TableInfoClass.delimiterProperty &
                  DataAdapterInfo & TableInfoClass.delimiterProperty &
                  TitleInfo & TableInfoClass.delimiterProperty &
                  EntityInfo & TableInfoClass.delimiterProperty &
                  GroupsInfo & TableInfoClass.delimiterProperty &
                  DatabaseInfo & TableInfoClass.delimiterProperty &
                  OwnerInfo & TableInfoClass.delimiterProperty &
                  DescriptionInfo & TableInfoClass.delimiterProperty &
                  WhereInfo & TableInfoClass.delimiterProperty &
                  CalcFieldsInfo1 & TableInfoClass.delimiterProperty &
                  CalcFieldsInfo2 & TableInfoClass.delimiterProperty &
                  CalcFieldsInfo3 & TableInfoClass.delimiterProperty &
                  CalcFieldsInfo4 & TableInfoClass.delimiterProperty &
                  CalcFieldsInfo5 & TableInfoClass.delimiterProperty &
                  CalcFieldsInfo6 & TableInfoClass.delimiterProperty &
                  CalcFieldsInfo7

        End Get
    End Property
    ''' <summary>
    ''' Alert files live in the workgroup's supplemental folder under Gallanex\ReportsX. The
    ''' trailing backslash lets callers add a file name directly.
    ''' </summary>
    Private Function ReportPath() As String
        Return Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\ReportsX\"
    End Function
    Private Function ReportCurrentDatabase() As String
        Return Me.HostFramework.CurrentDatabase
    End Function
    Private Function ReportCurrentACTOLEDB2() As String
        Return Me.HostFramework.CurrentACTOLEDB2
    End Function
    ''' <summary>
    ''' The author is the full name of the current user's own contact record.
    ''' </summary>
    Private Function ReportAuthor() As String
        Return Me.HostFramework.Contacts.GetMyRecord.FullName
    End Function
    Private Function ReportDescription() As String
        ' Used as the description passed to the report builder when a new alert is created.
        Return "Alert created from the " & EntityName & " list view."
    End Function

#End Region

#Region " Reminders "

    ''' <summary>
    ''' Copies an existing alert file under a new name, re-points it at the current database, saves
    ''' it into ReportPath and registers it. ReminderOriginal is a full path and newAlertName is a
    ''' bare file name.
    ''' </summary>
    Private Sub AlertDuplicate(ByVal ReminderOriginal As String, ByVal newAlertName As String)

        Try

            ' When the target name already exists, the default answer is No, which leaves without
            ' any change. Yes goes on and opens the existing alert.
            If IO.File.Exists(ReportPath() & newAlertName) = True Then
                Dim iReply As DialogResult = MessageBox.Show("This Alert already exists." & vbNewLine & vbNewLine & "Modify the current Alert? ", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iReply = Windows.Forms.DialogResult.Yes Then
                Else
                    Exit Sub
                End If
            End If

            ' The copy is made in the original's folder, then saved again under ReportPath. If the
            ' two folders differ, both files end up existing.
            Dim sDuplicateReminder As String = Computer.JustPath(ReminderOriginal) & "\" & newAlertName
            If IO.File.Exists(sDuplicateReminder) = False Then
                System.IO.File.Copy(ReminderOriginal, sDuplicateReminder)

                'continue modifying the duplicate
                Dim DuplicateReport As New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert

                DuplicateReport.LoadLayout(sDuplicateReminder)
                DuplicateReport.ReportPath = ReportPath() & newAlertName
                DuplicateReport.CurrentDatabase = ReportCurrentDatabase()
                DuplicateReport.CurrentConnectionString = Me.HostFramework.CurrentACTOLEDB2
                ' An empty data set name makes AlertAdd record Dataset as False for this alert.
                DuplicateReport.ReportDataSet = ""
                ' The description shows the current WHERE text without its keyword, or "[ ALL ]"
                ' when there is no filter. It reads the shared field as it stands, without calling
                ' ReportSelectString first.
                DuplicateReport.Description = EntityName & " alert " & IIf(SQLCurrentWhere = "", "[ ALL ]", SQLCurrentWhere.Replace("WHERE ", "").Trim)

                ' FileMode.Create overwrites any file with this name in ReportPath.
                Using stream As New System.IO.FileStream(ReportPath() & newAlertName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    DuplicateReport.SaveLayout(stream)
                End Using

                AlertAdd(DuplicateReport)                   'Add to the XML file
            End If

            ' Opens the designer on the ReportPath copy whether it was just written or already
            ' existed.
            AlertEdit(ReportPath() & newAlertName)

        Catch ex As Exception
            LogError.Write(ex, "AlertCreate")
        End Try

    End Sub
    ''' <summary>
    ''' Asks for an alert name, builds a new alert report from the grid's current state unless that
    ''' file already exists, then opens it in the designer.
    ''' </summary>
    Private Sub AlertCreate()

        Try

            ' The dialog is pre-filled with the file-name part of ReportUniqueName without its
            ' extension.
            Dim Form0 As New frmAlertName(Computer.JustFileNameNoExt(ReportUniqueName), AutomationType.Alert)
            If Form0.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim sReportTitle As String = Form0.txtAlertName.Text & ".Repx"

                ' The alert needs the contact name and e-mail columns. If either is missing, both
                ' are added to the grid and the list is refreshed so the query built below
                ' includes them.
                If Me.usrGridExGeneric.GridEX.RootTable.Columns("CONTACT Contact") Is Nothing Or Me.usrGridExGeneric.GridEX.RootTable.Columns("CONTACT E-mail") Is Nothing Then

                    GridExColumnCreate(Me.usrGridExGeneric.GridEX, Act.Framework.Database.FieldDataType.Character, "CONTACT", "CONTACT", "Contact", "Contact", True)
                    GridExColumnCreate(Me.usrGridExGeneric.GridEX, Act.Framework.Database.FieldDataType.Character, "CONTACT", "CONTACT", "E-mail", "E-mail", True)
                    Me.RefreshList()

                End If

                ' Same overwrite prompt as in AlertDuplicate: No leaves, Yes skips creation and
                ' opens the existing file.
                If IO.File.Exists(ReportPath() & sReportTitle) = True Then
                    Dim iReply As DialogResult = MessageBox.Show("This Alert already exists." & vbNewLine & vbNewLine & "Modify the current Alert? ", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If iReply = Windows.Forms.DialogResult.Yes Then
                    Else
                        Exit Sub
                    End If
                End If
                'Import the flat resource reminder

                If System.IO.File.Exists(ReportPath() & sReportTitle) = False Then

                    ' Creates the folder first so the FileStream save below has somewhere to
                    ' write.
                    If IO.Directory.Exists(ReportPath()) = False Then IO.Directory.CreateDirectory(ReportPath())

                    ' Fixed layout for alerts: landscape, a grid control without delimiters, one
                    ' column laid down then across, no grouping, no aging indicator and no graph.
                    Dim ReportType As ExportOptions.ReportType = ExportOptions.ReportType.Alert
                    Dim ScriptLanguage As DevExpress.XtraReports.ScriptLanguage = DevExpress.XtraReports.ScriptLanguage.CSharp
                    Dim IsLandscape As Boolean = True
                    Dim ReportStyle As ExportOptions.ReportStyle = ExportOptions.ReportStyle.xrGridControlNoDelimiters
                    Dim bGroupBy = False
                    Dim eMultiColumnMode As DevExpress.XtraReports.UI.MultiColumnMode = DevExpress.XtraReports.UI.MultiColumnMode.None
                    Dim eLayout As DevExpress.XtraPrinting.ColumnLayout = DevExpress.XtraPrinting.ColumnLayout.DownThenAcross
                    Dim iColumnCount As Integer = 1
                    Dim iGridControlStart As Integer = 1
                    Dim iAgingIndicatorStart As Integer = 0
                    Dim bGrap As Boolean = False

                    If IO.File.Exists(ReportPath() & sReportTitle) = False Then

                        ' The builder also gets the grid's total-row background colour and the
                        ' colour rules table, so the report can match the list's formatting.
                        Dim MyReport As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert = Gallanex.Common.Reporting.Report.CreateAlert(
                                ReportCurrentACTOLEDB2(),
                                ReportType,
                                ScriptLanguage,
                                IsLandscape,
                                ReportStyle,
                                ReprtTableInformation,
                                ReportCurrentDatabase(),
                                ReportPath() & sReportTitle,
                                ReportDescription(),
                                ReportAuthor(),
                                Reporting.Data.SecurityRoles.Public,
                                Me.EntityName,
                                bGroupBy,
                                eMultiColumnMode,
                                eLayout,
                                iColumnCount,
                                iGridControlStart,
                                iAgingIndicatorStart,
                                bGrap,
                                Me.usrGridExGeneric.GridEX.TotalRowFormatStyle.BackColor,
                                dsColorsRule.Tables("Rules"))

                        'add the datasource, select string and table name for the select statement
                        MyReport.CurrentConnectionString = ReportCurrentACTOLEDB2()
                        ' An empty data set name means the report uses QueryString; AlertAdd then
                        ' records Dataset as False.
                        MyReport.ReportDataSet = ""
                        MyReport.QueryString = ReportSelectString()
                        MyReport.QueryTableName = Me.EntityName

                        ' The category is the text stored in the registry XML by AlertAdd.
                        MyReport.Category = "ACT Alert "
                        MyReport.Description = Me.EntityName & " alert " & IIf(SQLCurrentWhere = "", "[ ALL ]", SQLCurrentWhere.Replace("WHERE ", "").Trim)

                        'Save the Report to the Server Folder
                        Using stream As New System.IO.FileStream(ReportPath() & sReportTitle, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                            MyReport.SaveLayout(stream)
                        End Using

                        ' Registers the new alert only after its layout has been saved to disk.
                        AlertAdd(MyReport)
                    End If
                End If

                ' Opens the new file, or the existing one the user chose to modify.
                AlertEdit(ReportPath() & sReportTitle)
            End If

        Catch ex As Exception
            LogError.Write(ex, "AlertCreate")
        End Try
    End Sub
    ''' <summary>
    ''' Adds an alert to the report registry table and writes the whole table back to Extended
    ''' Reports Properties.xml. An alert already listed is left untouched, not updated.
    ''' </summary>
    Private Sub AlertAdd(ByVal Report As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert)

        Try
            Dim DT As DataTable = AlertGetReportTable()
            Dim IsNew As Boolean = True
            For Each row As DataRow In DT.Rows
                ' Entries match by case-insensitive comparison of the stored Location with the
                ' report's full path, so the same file is never listed twice.
                If row("Location").ToUpper = Report.ReportPath.ToUpper Then
                    IsNew = False
                End If
            Next

            If IsNew = True Then

                Dim NewRow As DataRow = DT.NewRow

                ' Dataset is True only when the report names a data set; both creation paths set
                ' it empty, so they store False.
                NewRow("Dataset") = IIf(Report.ReportDataSet = String.Empty, False, True)
                NewRow("Category") = Report.Category
                ' The registry name is the file name without folder or extension.
                NewRow("ReportName") = IO.Path.GetFileNameWithoutExtension(Report.ReportPath)
                NewRow("Description") = Report.Description
                NewRow("Author") = Report.Author
                NewRow("HideReportRunner") = Report.HideReportRunner
                NewRow("AccessInContacts") = Report.AccessInContacts
                NewRow("AccessInCompanies") = Report.AccessInCompanies
                NewRow("AccessInGroups") = Report.AccessInGroups
                NewRow("AccessInOpportunities") = Report.AccessInOpportunities
                NewRow("AccessInTaskList") = Report.AccessInTaskList
                NewRow("AccessInCustom") = Report.AccessInCustom
                NewRow("CustomTableName") = Report.CustomTableName
                NewRow("Security") = Report.SecurityRole.ToString
                NewRow("Location") = Report.ReportPath
                ' The time this entry was added to the registry.
                NewRow("Edited") = Date.Now
                NewRow("Autorun") = IIf(IO.File.Exists("c:\me.txt") = True, True, False)
                NewRow("Table") = EntityName

                DT.Rows.Add(NewRow)
                ' The file is written only when a row was added, so a repeat call for a known
                ' alert leaves the XML file as it was.
                DT.WriteXml(String.Concat(ReportPath(), "\Extended Reports Properties.xml"))
            End If

        Catch ex As Exception
            LogError.Write(ex, "AlertAdd")
        End Try

    End Sub
    ''' <summary>
    ''' Loads an alert layout from disk, points it at the current database and connection, and shows
    ''' the designer modally on its SCHEDULE tab. A missing file only shows an error.
    ''' </summary>
    Private Sub AlertEdit(ByVal AlertRepxFileName As String)

        Try

            If IO.File.Exists(AlertRepxFileName) = False Then
                MessageBox.Show("Alert was not found." & vbCr & vbCr & AlertRepxFileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            'Load the report layout and parameters
            Dim ReportLoaded As New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT
            ' Loads the file as the general report type, not the alert type used when creating. A
            ' layout serialization failure here is caught as XRSerializationException below.
            ReportLoaded.LoadLayout(AlertRepxFileName)
            ReportLoaded.ReportPath = AlertRepxFileName
            ReportLoaded.CurrentDatabase = ReportCurrentDatabase()
            ReportLoaded.CurrentConnectionString = HostFramework.CurrentACTOLEDB2

            'Launch the ribbonform
            Try

                Cursor.Current = Cursors.WaitCursor
                Using ribbonForm As New Reporting.frmReportDesigner(ReportLoaded, Reporting.Data.SecurityRoles.Public, GallanexEnumorators.ProductMode.Impact, False, Me.CurrentWorkGroupFolder, HostApplication.PADFileToOpen, False, AutomationType.Alert)
                    Cursor.Current = Cursors.WaitCursor

                    ribbonForm.ActiveTab("SCHEDULE", True)
                    ribbonForm.ShowDialog()
                End Using
            Catch ex As Exception
                LogError.Write(ex, "LoadRepxFile:ribbonForm")
            End Try

            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        Catch ex As XRSerializationException
            ' A serialization failure while loading the layout is reported as a conflict with a
            ' custom table add-on, with the menu path to disable it.
            MessageBox.Show("There is a conflict with Act's custom table addon. Please disable it then retry." & vbCr & vbCr & "MENU: Tools-> Manage Add-ons-> Tables4Act.ActPlugin", "Impact")

        Catch ex As Exception
            LogError.Write(ex, "AlertEdit")
        End Try

    End Sub
    ''' <summary>
    ''' Entry point for alerts. With no alert folder yet, the user is offered to create the first
    ''' alert; otherwise the alert list dialog decides the next step.
    ''' </summary>
    Private Sub AlertOpenEditor()

        Try

            If IO.Directory.Exists(ReportPath) = False Then

                If MessageBox.Show("There are no Alert created." & vbCr & vbCr & "Create your first Alert now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then AlertCreate()

            Else
                'Load the form to edit the alerts
                Dim Editor As New frmAlertEdit(HostFramework, ReportPath, CurrentDatabaseName, AutomationType.Alert)
                Dim DResult As DialogResult = Editor.ShowDialog
                ' The list dialog uses its result codes as commands: Retry edits, Abort duplicates
                ' and Yes creates a new alert. Any other result does nothing.
                If DResult = Windows.Forms.DialogResult.Retry Then
                    'Edit the reminder
                    AlertEdit(Editor.ReminderToEdit)
                ElseIf DResult = Windows.Forms.DialogResult.Abort Then
                    'Duplicate the reminder
                    AlertDuplicate(Editor.ReminderOriginal, Editor.ReminderToDuplicate)
                ElseIf DResult = Windows.Forms.DialogResult.Yes Then
                    'Create a new reminder
                    AlertCreate()
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "AlertOpenEditor")
        End Try

    End Sub

#End Region

End Class
