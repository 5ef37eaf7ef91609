' Manages the reports and notifications that this generic view can launch against its current
' entity and filter. Reports are .Repx layouts stored under ReportPath(). Each create, duplicate
' or add path registers the layout as a row in the shared "Extended Reports Properties.xml" table
' through ReportAdd, and most then open it in the designer through ReportEdit. Notifications are
' rows of dsNotificationTable, created or edited through the campaign editor, which receives the
' view's select string and current WHERE clause. The two OpenEditor methods are the entry points:
' each shows a chooser dialog and routes its DialogResult to create, edit or duplicate, and most
' methods catch and log their own exceptions through Write.
#Region " Imports "

Imports System.IO
Imports Act.Framework
Imports Act.Framework.Global
Imports Act.Framework.Database
Imports System.Resources
Imports Microsoft.Win32
Imports System.Xml
Imports Act.Framework.Toolkit
Imports Act.UI

'Classes / helpers
Imports Gallanex.Common.Classes.Preferences
Imports Gallanex.Common.Utilities
Imports Gallanex.Interfaces
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.CRM
Imports Gallanex.Common.GridEx
Imports Gallanex.Interfaces.Entity
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Vcard
Imports Janus.Windows.Common.Layouts
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Classes
Imports System.Data.OleDb
Imports Gallanex.Common.ClassesGlobal
Imports Gallanex.Common.Report
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Data
Imports Gallanex.Common.Reporting.ExportOptions

#End Region

Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' Signature for command handlers that receive the command key and the originating view;
    ''' canceled is ByRef, so a handler can set it and the code that raises the event sees the
    ''' change afterwards.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(sender As Object, CommandKey As String,
                                            usrViewGeneric As usrViewGeneric, ByRef canceled As Boolean)

    ''' <summary>
    ''' Handler signatures for double-click and entity events; each carries its data in its own
    ''' custom EventArgs type.
    ''' </summary>
    Public Delegate Sub EventHandlerDoubleClicked(sender As Object, e As CustomDoubleClickEventArgs)
    Public Delegate Sub EventHandlerEntity(sender As Object, e As CustomEntityItemEventArgs)
    Public Delegate Sub EventHandlerEntitySelected(sender As Object, e As CustomEntityItemSelectedEventArgs)


#Region " ALERT "

    ''' <summary>
    ''' Builds the schema of the report registry and fills it from "Extended Reports Properties.xml"
    ''' under ReportPath(). When the file is missing, the empty table is written out first, so later
    ''' reads find a file with the same columns. If anything throws, the error is logged and the
    ''' function returns Nothing.
    ''' </summary>
    Private Function AlertGetReportTable() As DataTable
        Try
            ' Column names must match the element names in the XML file; ReadXml fills only
            ' columns that exist here, and ReportAdd sets each of them by name.
            Dim dsDesignerTable As New DataTable("CustomReports")
            dsDesignerTable.Columns.Add("Dataset", GetType(Boolean))
            dsDesignerTable.Columns.Add("Category", GetType(String))
            dsDesignerTable.Columns.Add("ReportName", GetType(String))
            dsDesignerTable.Columns.Add("Description", GetType(String))
            dsDesignerTable.Columns.Add("Author", GetType(String))
            dsDesignerTable.Columns.Add("HideReportRunner", GetType(String))
            dsDesignerTable.Columns.Add("AccessInContacts", GetType(String))
            dsDesignerTable.Columns.Add("AccessInCompanies", GetType(String))
            dsDesignerTable.Columns.Add("AccessInGroups", GetType(String))
            dsDesignerTable.Columns.Add("AccessInOpportunities", GetType(String))
            dsDesignerTable.Columns.Add("AccessInTaskList", GetType(String))
            dsDesignerTable.Columns.Add("AccessInCustom", GetType(String))
            dsDesignerTable.Columns.Add("CustomTableName", GetType(String))
            dsDesignerTable.Columns.Add("Security", GetType(String))
            dsDesignerTable.Columns.Add("Location", GetType(String))
            dsDesignerTable.Columns.Add("Edited", GetType(String))
            dsDesignerTable.Columns.Add("Autorun", GetType(Boolean))
            dsDesignerTable.Columns.Add("Language", GetType(String))
            dsDesignerTable.Columns.Add("Table", GetType(String))

            If File.Exists(ReportPath() & "\Extended Reports Properties.xml") Then
                dsDesignerTable.ReadXml(ReportPath() & "\Extended Reports Properties.xml")
            Else
                dsDesignerTable.WriteXml(ReportPath() & "\Extended Reports Properties.xml")
            End If

            Return dsDesignerTable

        Catch ex As Exception
            Write(ex, "AlertGetReportTable")
        End Try
    End Function

    ''' <summary>
    ''' Builds the same registry table from the same file as AlertGetReportTable, with identical
    ''' columns and the same write-if-missing behaviour.
    ''' </summary>
    Private Function ReportGetReportTable() As DataTable
        Try
            Dim dsDesignerTable As New DataTable("CustomReports")
            dsDesignerTable.Columns.Add("Dataset", GetType(Boolean))
            dsDesignerTable.Columns.Add("Category", GetType(String))
            dsDesignerTable.Columns.Add("ReportName", GetType(String))
            dsDesignerTable.Columns.Add("Description", GetType(String))
            dsDesignerTable.Columns.Add("Author", GetType(String))
            dsDesignerTable.Columns.Add("HideReportRunner", GetType(String))
            dsDesignerTable.Columns.Add("AccessInContacts", GetType(String))
            dsDesignerTable.Columns.Add("AccessInCompanies", GetType(String))
            dsDesignerTable.Columns.Add("AccessInGroups", GetType(String))
            dsDesignerTable.Columns.Add("AccessInOpportunities", GetType(String))
            dsDesignerTable.Columns.Add("AccessInTaskList", GetType(String))
            dsDesignerTable.Columns.Add("AccessInCustom", GetType(String))
            dsDesignerTable.Columns.Add("CustomTableName", GetType(String))
            dsDesignerTable.Columns.Add("Security", GetType(String))
            dsDesignerTable.Columns.Add("Location", GetType(String))
            dsDesignerTable.Columns.Add("Edited", GetType(String))
            dsDesignerTable.Columns.Add("Autorun", GetType(Boolean))
            dsDesignerTable.Columns.Add("Language", GetType(String))
            dsDesignerTable.Columns.Add("Table", GetType(String))

            If File.Exists(ReportPath() & "\Extended Reports Properties.xml") Then
                dsDesignerTable.ReadXml(ReportPath() & "\Extended Reports Properties.xml")
            Else
                dsDesignerTable.WriteXml(ReportPath() & "\Extended Reports Properties.xml")
            End If

            Return dsDesignerTable

        Catch ex As Exception
            Write(ex, "AlertGetReportTable")
        End Try
    End Function

    ''' <summary>
    ''' Asks for a notification name and refuses to add a second notification with a name already in
    ''' dsNotificationTable. It then makes sure the grid has the contact name and e-mail columns and
    ''' opens the campaign editor for the new notification.
    ''' </summary>
    Private Sub NotificationCreate()
        Try
            Cursor.Current = Cursors.WaitCursor

            'Create.

            Dim IsTagUsed As Boolean = False
            Dim ACTTableEntity As ACTData.ACTTableName = ACTData.ACTTableName.Contacts

            ' Maps the view's entity name to the Act table the editor works on; any entity other
            ' than the four core ones is treated as the Technical table.
            Select Case Me.EntityName
                Case "CONTACT"
                    IsTagUsed = False
                    ACTTableEntity = ACTData.ACTTableName.Contacts
                Case "COMPANY"
                    IsTagUsed = False
                    ACTTableEntity = ACTData.ACTTableName.Companies
                Case "GROUP"
                    IsTagUsed = False
                    ACTTableEntity = ACTData.ACTTableName.Groups
                Case "OPPORTUNITY"
                    IsTagUsed = False
                    ACTTableEntity = ACTData.ACTTableName.Opportunities
                Case Else
                    IsTagUsed = True
                    ACTTableEntity = ACTData.ACTTableName.Technical
            End Select

            Dim oForm As New Gallanex.Common.Toolkit.frmNotificationName(HostApplication, HostFramework, ACTData.ACTTableName.Contacts)

            ' The proposed ID is the hash of the current date-time text in uppercase hex, e.g. a
            ' hash of 255 gives "FF" and a negative hash such as -1 gives "FFFFFFFF". The default
            ' text has no fractions of a second, so two calls in the same second give the same ID.
            oForm.ActionID = Date.Now.ToString.GetHashCode.ToString("x").ToUpper
            ' The proposed name is the report's unique name without folder or extension.
            oForm.ActionName = JustFileNameNoExt(ReportUniqueName)

            If oForm.ShowDialog() = DialogResult.OK Then

                ' Only Action_Name is compared. A match ends the method whether or not the user
                ' chooses to modify the existing notification, so this path adds no second row
                ' with that name.
                For Each dtrAlert As DataRow In (dsNotificationTable.Tables(0).Rows)
                    If dtrAlert("Action_Name") = oForm.ActionName Then
                        If MessageBox.Show("This notification already exists." & vbCrLf & vbCrLf & "Modify the current notification? ", "Impact",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            'Edit Action.
                            NotificationEdit(dtrAlert)
                        Else
                            Exit Sub
                        End If
                        Exit Sub
                    End If
                Next

                ' Or evaluates both lookups. If either column is missing, both are created and the
                ' list is refreshed so the grid reloads with them before the editor opens.
                If usrGridExGeneric.GridEX.RootTable.Columns("CONTACT Contact") Is Nothing Or
                           usrGridExGeneric.GridEX.RootTable.Columns("CONTACT E-mail") Is Nothing Then
                    GridExColumnCreate(usrGridExGeneric.GridEX, Act.Framework.Database.FieldDataType.CharData,
                        "CONTACT", "CONTACT", "Contact", "Contact", True)
                    GridExColumnCreate(usrGridExGeneric.GridEX, Act.Framework.Database.FieldDataType.CharData,
                        "CONTACT", "CONTACT", "E-mail", "E-mail", True)
                    RefreshList()
                End If

                ' The editor receives the same dsNotificationTable instance that the duplicate
                ' check reads, together with the new ID and name, the current select string and
                ' the WHERE clause.
                Dim ofrmCampaignEditor As New Gallanex.Common.Toolkit.frmCampaignEditor(HostApplication, HostFramework, ACTTableEntity,
                            Me.EntityName, Me.Preferences,
                            AutomationType.Notification, dsNotificationTable, oForm.ActionID, oForm.ActionName,
                            ReportSelectString, Me.SQLCurrentWhere, Me.HostApplication.PADFileToOpen, False)

                ofrmCampaignEditor.ShowDialog(HostApplication)
            Else
                Exit Sub
            End If

        Catch ex As Exception
            Write(ex, "NotificationCreate")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for notifications. A missing ReportPath() folder is taken to mean nothing exists
    ''' yet, so the user is offered creation instead of the list.
    ''' </summary>
    Private Sub NotificationOpenEditor()
        Try
            If Not Directory.Exists(ReportPath()) Then
                If MessageBox.Show("There are no notification created." & vbCr & vbCr & "Create your first notification now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    NotificationCreate()
                End If
            Else
                Dim ofrmNotificationEdit As New Gallanex.Common.Toolkit.frmNotificationEdit(HostFramework, Preferences, dsNotificationTable)
                Dim oDialogResult As DialogResult = ofrmNotificationEdit.ShowDialog()
                ' The edit dialog reports its choice through DialogResult: Retry means edit the
                ' notification whose ID it returns, and Yes means create a new one. Any other
                ' result does nothing.
                If oDialogResult = DialogResult.Retry Then
                    Cursor.Current = Cursors.WaitCursor

                    Dim strNotificationIDToEdit As String = ofrmNotificationEdit.NotificationIDToEdit

                    For Each dtrAlert As DataRow In (dsNotificationTable.Tables(0).Rows)
                        ' Rows whose ID is DBNull are skipped so only real IDs are compared; the
                        ' loop stops at the first match.
                        If Not IsDBNull(dtrAlert("ID")) AndAlso dtrAlert("ID") = strNotificationIDToEdit Then
                            NotificationEdit(dtrAlert)
                            Exit For
                        End If
                    Next

                ElseIf oDialogResult = DialogResult.Yes Then
                    NotificationCreate()
                End If
            End If

        Catch ex As Exception
            Write(ex, "NotificationOpenEditor")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a notification row by ID and hands it to the row overload; if no row matches,
    ''' nothing happens.
    ''' </summary>
    Private Sub NotificationEdit(ID As String, lfromMenu As Boolean)
        For Each dtrAlert As DataRow In (dsNotificationTable.Tables(0).Rows)
            If Not IsDBNull(dtrAlert("ID")) AndAlso dtrAlert("ID") = ID Then
                NotificationEdit(dtrAlert)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the campaign editor on an existing notification row, using the same entity-to-table
    ''' mapping as NotificationCreate.
    ''' </summary>
    Private Sub NotificationEdit(cRow As DataRow)
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim Tag = Me.EntityName

            Dim ACTTableEntity As ACTData.ACTTableName = ACTData.ACTTableName.Contacts

            Select Case Tag
                Case "CONTACT"
                    ACTTableEntity = ACTData.ACTTableName.Contacts
                Case "COMPANY"
                    ACTTableEntity = ACTData.ACTTableName.Companies
                Case "GROUP"
                    ACTTableEntity = ACTData.ACTTableName.Groups
                Case "OPPORTUNITY"
                    ACTTableEntity = ACTData.ACTTableName.Opportunities
                Case Else
                    ACTTableEntity = ACTData.ACTTableName.Technical
            End Select

            ' A row without an ID gets one generated the same way as in NotificationCreate. It is
            ' written into the row itself before the editor opens, so the shared table keeps it
            ' even if the editor is cancelled.
            If cRow("ID") Is System.DBNull.Value Then
                cRow("ID") = Date.Now.ToString.GetHashCode.ToString("x").ToUpper
            End If

            Dim ofrmCampaignEditor As New Gallanex.Common.Toolkit.frmCampaignEditor(HostApplication, HostFramework, ACTTableEntity,
                                                                                  EntityName, Me.Preferences,
                                                                                  AutomationType.Notification, dsNotificationTable,
                                                                                  cRow("ID"), cRow("Action_Name"),
                                                                                  ReportSelectString, Me.SQLCurrentWhere, Me.HostApplication.PADFileToOpen, False)
            ofrmCampaignEditor.ShowDialog(HostApplication)

        Catch ex As Exception
            Write(ex, "NotificationEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Copies an existing report layout under a new file name, stamps it with the current database,
    ''' connection and filter, registers it, and opens the result in the designer.
    ''' </summary>
    Private Sub ReportDuplicate(ReminderOriginal As String, newReportName As String)
        Try
            ' This check looks under ReportPath(). Answering Yes lets the method continue to the
            ' copy and edit steps, while No stops before anything is copied.
            If File.Exists(ReportPath() & newReportName) Then
                If MessageBox.Show("This report already exists." & vbCrLf & vbCrLf & "Modify the current report? ", "Impact",
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    'Open the report instead.
                Else
                    Exit Sub
                End If
            End If

            ' The copy is placed in the original's folder, but the updated layout is saved under
            ' ReportPath(). When the original already lives in ReportPath(), both are the same
            ' file and the save overwrites the raw copy.
            Dim newLocationPath = JustPath(ReminderOriginal) & "\" & newReportName

            If File.Exists(newLocationPath) Then
            Else

                File.Copy(sourceFileName:=ReminderOriginal, destFileName:=newLocationPath)

                Dim XtraReportAlert As New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert
                XtraReportAlert.LoadLayout(newLocationPath)

                XtraReportAlert.ReportPath = ReportPath() & newReportName
                XtraReportAlert.CurrentDatabase = ReportCurrentDatabase()
                XtraReportAlert.CurrentConnectionString = HostFramework.CurrentACTOLEDB2
                XtraReportAlert.ReportDataSet = ""
                ' Example: EntityName "CONTACT" with SQLCurrentWhere "WHERE Status = 'Open'" gives
                ' "CONTACT report Status = 'Open'"; an empty filter gives "CONTACT report [ ALL
                ' ]".
                XtraReportAlert.Description = EntityName + " report " + (IIf(SQLCurrentWhere = "", "[ ALL ]", SQLCurrentWhere.Replace("WHERE ", "").Trim))

                Using fs As New FileStream(ReportPath() & newReportName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    XtraReportAlert.SaveLayout(fs)
                End Using

                ' Registers the new layout in the XML registry; if a row with the same location
                ' already exists, only its category is updated.
                ReportAdd(XtraReportAlert)
            End If

            ' Runs whether or not a copy was made, so a target that already exists beside the
            ' original is opened as it stands.
            ReportEdit(ReportPath() & newReportName)

        Catch ex As Exception
            Write(ex, "ReportCreate")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new report for the current entity and filter, or adopts an existing .Repx of the
    ''' chosen name, then opens it in the designer.
    ''' </summary>
    Private Sub ReportCreate()
        Try

            Dim oForm As New frmAlertName(JustFileNameNoExt(ReportUniqueName), AutomationType.Report)

            If oForm.ShowDialog() = DialogResult.OK Then

                ' The name typed by the user becomes the file name with ".Repx" appended, e.g.
                ' "Open leads" becomes "Open leads.Repx".
                Dim strReportFileName As String = oForm.txtAlertName.Text & ".Repx"

                ' If the file exists and the user agrees, it is registered as is. The following
                ' existence check then skips creation, and the method goes straight to the
                ' designer.
                If File.Exists(ReportPath() & strReportFileName) Then
                    If MessageBox.Show("This report already exists in the report designer." & vbCrLf & vbCrLf & "Add the report to this menu? ", "Impact",
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        ReportAddExisting(ReportPath() & strReportFileName)
                    Else
                        Exit Sub
                    End If
                End If

                If File.Exists(ReportPath() & strReportFileName) Then

                Else

                    ' ReportPath() may not exist yet for the first report, because
                    ' ReportOpenEditor routes here when the folder is missing.
                    If Not Directory.Exists(ReportPath()) Then Directory.CreateDirectory(ReportPath())

                    ' Fixed settings for the generated layout: one column laid out across then
                    ' down, one subreport and no page summary.
                    Dim ReportType As ReportType = 1
                    Dim ScriptLanguage As DevExpress.XtraReports.ScriptLanguage = 0
                    Dim Cache As Boolean = True
                    Dim ReportStyle As ReportStyle = 0
                    Dim Hide As Boolean = False
                    Dim MultiColumnMode As DevExpress.XtraReports.UI.MultiColumnMode = 0
                    Dim MultiColumnLayout As DevExpress.XtraPrinting.ColumnLayout = DevExpress.XtraPrinting.ColumnLayout.AcrossThenDown
                    Dim MultiColumnCount As Integer = 1
                    Dim SubReportCount As Integer = 1
                    Dim PageSummarySize As Integer = 0
                    Dim PageSummaryShow As Boolean = False

                    If Not File.Exists(ReportPath() & strReportFileName) Then

                        Dim XtraReportAlert As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert
                        ' The layout is generated from the view's table information, the grid's
                        ' total-row colour and the "Rules" table of dsColorsRule. Its query is
                        ' then set to the view's current select string and entity name.
                        XtraReportAlert = Reporting.Report.CreateAlert(ReportCurrentACTOLEDB2, ReportType, ScriptLanguage, Cache, ReportStyle, Me.ReprtTableInformation,
                                                         ReportCurrentDatabase(), ReportPath() & strReportFileName, ReportDescription, ReportAuthor, SecurityRoles.Administrator,
                                                         EntityName, Hide, MultiColumnMode, MultiColumnLayout, MultiColumnCount, SubReportCount,
                                                         PageSummarySize, PageSummaryShow, usrGridExGeneric.GridEX.TotalRowFormatStyle.BackColor, dsColorsRule.Tables("Rules"))

                        XtraReportAlert.CurrentConnectionString = ReportCurrentACTOLEDB2()
                        XtraReportAlert.ReportDataSet = ""
                        XtraReportAlert.QueryString = ReportSelectString()
                        XtraReportAlert.QueryTableName = EntityName
                        XtraReportAlert.Category = "Run Report "
                        XtraReportAlert.Description = EntityName + " report " + (IIf(SQLCurrentWhere = "", "[ ALL ]", SQLCurrentWhere.Replace("WHERE ", "").Trim))

                        ' FileMode.Create truncates any existing file. The layout is saved before
                        ' ReportAdd, so its registry row is written only after the file exists.
                        Using fs As New FileStream(ReportPath() & strReportFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                            XtraReportAlert.SaveLayout(fs)
                        End Using
                        ReportAdd(XtraReportAlert)

                    End If

                End If

                ReportEdit(ReportPath() & strReportFileName)

            End If

        Catch ex As Exception
            Write(ex, "ReportCreate")
        End Try
    End Sub

    ''' <summary>
    ''' Registers a .Repx that is already on disk without rewriting the file. Path, database,
    ''' connection, description and category are replaced in memory only, while author, access flags
    ''' and security come from the stored layout.
    ''' </summary>
    Private Sub ReportAddExisting(reportFileName As String)
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim XtraReportAlert As New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert
            XtraReportAlert.LoadLayout(reportFileName)

            XtraReportAlert.ReportPath = reportFileName
            XtraReportAlert.CurrentDatabase = ReportCurrentDatabase()
            XtraReportAlert.CurrentConnectionString = HostFramework.CurrentACTOLEDB2
            XtraReportAlert.ReportDataSet = ""
            XtraReportAlert.Description = EntityName + " report " + (IIf(SQLCurrentWhere = "", "[ ALL ]", SQLCurrentWhere.Replace("WHERE ", "").Trim))
            ' Uses the same Category text as ReportCreate, trailing space included; ReportAdd
            ' writes it into the registry row.
            XtraReportAlert.Category = "Run Report "
            ReportAdd(XtraReportAlert)

        Catch ex As Exception
            Write(ex, "ReportAddExisting")
        End Try
    End Sub

    ''' <summary>
    ''' Adds or updates the registry row for a report and rewrites the whole XML file. Location is
    ''' the key and is compared without regard to case, e.g. "...\Sales.repx" matches
    ''' "...\SALES.REPX"; on a match only Category is refreshed.
    ''' </summary>
    Private Sub ReportAdd(Report As Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportAlert)
        Try
            Dim dtAlerts = AlertGetReportTable()

            For Each drReport As DataRow In dtAlerts.Rows
                If drReport("Location").ToUpper = Report.ReportPath.ToUpper Then
                    drReport("Category") = Report.Category
                    dtAlerts.WriteXml(ReportPath() & "\Extended Reports Properties.xml")
                    Exit Sub
                End If
            Next

            Dim bDataset As Boolean = True

            Dim dtrReportFile As DataRow = dtAlerts.NewRow

            ' Dataset is True only when the report names a dataset; every caller here sets
            ' ReportDataSet to "", so their rows store False.
            dtrReportFile("Dataset") = IIf(Report.ReportDataSet = String.Empty, False, True)
            dtrReportFile("Category") = Report.Category
            ' ReportName is the file name without folder or extension.
            dtrReportFile("ReportName") = Path.GetFileNameWithoutExtension(Report.ReportPath)
            dtrReportFile("Description") = Report.Description
            dtrReportFile("Author") = Report.Author
            dtrReportFile("HideReportRunner") = Report.HideReportRunner
            dtrReportFile("AccessInContacts") = Report.AccessInContacts
            dtrReportFile("AccessInCompanies") = Report.AccessInCompanies
            dtrReportFile("AccessInGroups") = Report.AccessInGroups
            dtrReportFile("AccessInOpportunities") = Report.AccessInOpportunities
            dtrReportFile("AccessInTaskList") = Report.AccessInTaskList
            dtrReportFile("AccessInCustom") = Report.AccessInCustom
            dtrReportFile("CustomTableName") = Report.CustomTableName
            dtrReportFile("Security") = Report.SecurityRole.ToString
            dtrReportFile("Location") = Report.ReportPath
            ' Date.Now goes into a String column, so it is stored as its text form.
            dtrReportFile("Edited") = Date.Now
            ' Autorun is set from whether a fixed file exists on the local drive, not from any
            ' property of the report.
            dtrReportFile("Autorun") = IIf(File.Exists("c:\me.txt"), True, False)
            dtrReportFile("Table") = EntityName

            dtAlerts.Rows.Add(dtrReportFile)

            ' The whole table, including the rows read from the file, is written back and replaces
            ' the previous file.
            dtAlerts.WriteXml(ReportPath() & "\Extended Reports Properties.xml")

        Catch ex As Exception
            Write(ex, "AlertAdd")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a .Repx in the designer, bound to the current database, connection, select string and
    ''' entity name.
    ''' </summary>
    Private Sub ReportEdit(ReportRepxFileName As String)
        Try

            ' A missing file is reported to the user, and nothing else happens.
            If Not File.Exists(ReportRepxFileName) Then
                MessageBox.Show("AlReportert was not found." & vbCr & vbCr & ReportRepxFileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim XtraReportACT As New Gallanex.Common.Reporting.Gallanex.ReportDesigner.XtraReportACT

            'Must run first.
            XtraReportACT.LoadLayout(ReportRepxFileName)

            'Continue.
            XtraReportACT.ReportPath = ReportRepxFileName
            ' These properties are set after LoadLayout so the values restored from the file do
            ' not replace them.
            XtraReportACT.CurrentDatabase = ReportCurrentDatabase()
            XtraReportACT.CurrentConnectionString = HostFramework.CurrentACTOLEDB2
            Dim CurrentMode As Boolean = True

            XtraReportACT.QueryString = ReportSelectString()
            XtraReportACT.QueryTableName = EntityName

            ' Designer errors are caught and logged here so the cursor is still reset below. Only
            ' failures while loading or preparing the layout reach the outer handlers.
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim ribbonForm As New Gallanex.Common.Reporting.frmReportDesigner(XtraReportACT, SecurityRoles.Administrator, Utilities.GallanexEnumorators.ProductMode.BIConnect,
                                                                     False, Me.CurrentWorkGroupFolder, Me.HostApplication.PADFileToOpen, False, AutomationType.Report)

                Cursor.Current = Cursors.WaitCursor
                ' The designer opens on its PREVIEW tab and runs modally, so the method returns
                ' when it closes.
                ribbonForm.ActiveTab("PREVIEW", True)
                ribbonForm.ShowDialog()
            Catch ex As Exception
                LogError.Write(ex, "ReportRepxFileName:ribbonForm")
            End Try
            Cursor.Current = Cursors.Default

        Catch ex As DevExpress.XtraReports.Serialization.XRSerializationException
            ' Layout serialization errors can arise only from LoadLayout and the property setup
            ' above the inner Try. They get this message instead of a log entry.
            MessageBox.Show("There is a conflict with Act's custom table addon. Please disable it then retry." & vbCr & vbCr & "MENU: Tools-> Manage Add-ons-> Tables4Act.ActPlugin", "Impact")
        Catch ex As Exception
            Write(ex, "ReportEdit")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for reports. Without a ReportPath() folder the user is offered a first report;
    ''' otherwise the chooser's DialogResult selects edit (Retry), duplicate (Abort) or create
    ''' (Yes), and any other result does nothing.
    ''' </summary>
    Private Sub ReportOpenEditor()
        Try
            If Not Directory.Exists(ReportPath()) Then
                If MessageBox.Show("There are no report created." & vbCr & vbCr & "Create your first report now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ReportCreate()
                End If
            Else
                Dim oForm As New frmAlertEdit(HostFramework, ReportPath(), CurrentDatabaseName, AutomationType.Report)
                Dim oDialogResult As DialogResult = oForm.ShowDialog()
                If oDialogResult = DialogResult.Retry Then
                    'Open the report.
                    ReportEdit(oForm.ReminderToEdit)
                ElseIf oDialogResult = DialogResult.Abort Then
                    'Duplicating.
                    ReportDuplicate(oForm.ReminderOriginal, oForm.ReminderToDuplicate)
                ElseIf oDialogResult = DialogResult.Yes Then
                    'New one. 
                    ReportCreate()
                End If
            End If

        Catch ex As Exception
            Write(ex, "ReportOpenEditor")
        End Try
    End Sub

#End Region

End Class
