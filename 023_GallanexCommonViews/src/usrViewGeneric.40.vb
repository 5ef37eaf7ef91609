' These are operations of the generic entity view control that fit its grid and toolbar to the
' current table and stored preferences. CompanyShowChildTree binds the Janus grid either as a flat
' list or as a hierarchy of companies and their divisions, built from a copy of the EntityItems
' table in oDSEntitySubItems. LogErrorRefreshData sorts a failed data refresh by its exception
' message and then prompts the user, offers a schema repair or a host restart, opens an OLE DB
' diagnostic dialog, or logs the error. RefreshOptionsUI works out toolbar visibility, date filter
' colours and the bound side panels from HostTableName, EntityTabMode, EntityViewMode and
' preferences, and its public overload can then reload the list.
Imports Act.Shared.Collections
Imports DevComponents.DotNetBar
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Drawing
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.Culture.Resources
Imports Gallanex.Common.WebService
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Data
Imports Gallanex.Common.Reporting
Imports System.Reflection
Imports Gallanex.Common.Dashboards
Imports DevExpress.XtraGauges.Win
Imports DevExpress.Drawing.Core
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Private Methods - Operations "


    ''' <summary>
    ''' When VirtualMode is True the grid is always flat. Otherwise a preference chooses between the
    ''' division hierarchy and a flat grid; its key is built from view mode and tab mode, for
    ''' example Browse.Home.Show.ChildTree. Any exception is logged and not rethrown, so a partly
    ''' built hierarchy can stay on the grid.
    ''' </summary>
    Private Sub CompanyShowChildTree(ByVal VirtualMode As Boolean)
        Try
            If VirtualMode = True Then
                Me.usrGridExGeneric.GridEX.Hierarchical = False
                Me.usrGridExGeneric.GridEX.HierarchicalExpandBoxStyle = Janus.Windows.GridEX.ExpandBoxStyle.Default
                Me.usrGridExGeneric.GridEX.RootTable.ChildTables.Clear()
            Else
                ' The stored preference is text, so it is compared against the string form of
                ' True.
                If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.ChildTree") = True.ToString Then
                    'I need to store the original datatable, so I can export normally
                    Dim dtCopy As New DataTable("EntityItemsCopy")
                    ' The copy holds every row, divisions included, so the child band can still
                    ' find divisions after the root table is filtered below. DataTables.Add raises
                    ' an exception if the dataset already holds a table named EntityItemsCopy, and
                    ' the catch at the end logs it.
                    dtCopy = oDSEntitySubItems.Tables("EntityItems").Copy
                    dtCopy.TableName = "EntityItemsCopy"
                    oDSEntitySubItems.Tables.Add(dtCopy)

                    ' Only companies with no parent stay at the root level. A company whose parent
                    ' ID holds a value appears only as a division under its parent row.
                    oDSEntitySubItems.Tables("EntityItems").DefaultView.RowFilter = "[COMPANY PARENTCOMPANYID] Is null"

                    Me.usrGridExGeneric.GridEX.RootTable.ChildTables.Clear()

                    'Add the company division child when the ChildTree mode is pressed
                    Dim gridExTableDivisions As New Janus.Windows.GridEX.GridEXTable
                    gridExTableDivisions.Caption = "Divisions ->"
                    gridExTableDivisions.Key = "Divisions"
                    Me.usrGridExGeneric.GridEX.RootTable.ChildTables.Add(gridExTableDivisions)
                    ' This binding to the copy table is replaced further down by the relation
                    ' name, which the grid resolves through the parent table.
                    gridExTableDivisions.DataMember = "EntityItemsCopy"
                    'set the company relationships for the child tree
                    Me.usrGridExGeneric.GridEX.Hierarchical = True
                    Me.usrGridExGeneric.GridEX.HierarchicalExpandBoxStyle = Janus.Windows.GridEX.ExpandBoxStyle.Default
                    ' The child band starts empty so that it carries only the columns copied in
                    ' the loop.
                    Me.usrGridExGeneric.GridEX.RootTable.ChildTables(0).Columns.Clear()

                    'Add columns to the company divisions tree
                    For ChildColumnCount As Integer = 0 To Me.usrGridExGeneric.GridEX.RootTable.Columns.Count - 1
                        ' Columns are read by display position, so child columns follow the order
                        ' the user sees in the root table.
                        Dim getColumn As Janus.Windows.GridEX.GridEXColumn = Me.usrGridExGeneric.GridEX.RootTable.Columns.GetColumnInPosition(ChildColumnCount)

                        ' A hidden root column gets no matching column in the division band.
                        If getColumn.Visible = True Then
                            Dim newCopySourceChild As New Janus.Windows.GridEX.GridEXColumn(getColumn.Key)
                            newCopySourceChild.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                            newCopySourceChild.Caption = getColumn.Caption
                            newCopySourceChild.DataTypeCode = getColumn.DataTypeCode
                            newCopySourceChild.DataMember = getColumn.DataMember
                            newCopySourceChild.BoundMode = getColumn.BoundMode
                            newCopySourceChild.Visible = True
                            Me.usrGridExGeneric.GridEX.RootTable.ChildTables(0).Columns.Add(newCopySourceChild)
                        End If
                    Next

                    Dim dr As DataRelation = Nothing
                    ' The parent key is the company ID in the filtered table and the child key is
                    ' the parent company ID in the copy. The final False creates no constraints,
                    ' so orphan divisions or repeated IDs raise no error. Adding a second relation
                    ' with the same name raises an exception.
                    dr = New DataRelation("ParenttoChild", _
                    oDSEntitySubItems.Tables("EntityItems").Columns("COMPANY COMPANYID"), _
                    oDSEntitySubItems.Tables("EntityItemsCopy").Columns("COMPANY PARENTCOMPANYID"), False)
                    oDSEntitySubItems.Relations.Add(dr)
                    ' Each company row now expands to the copy rows whose parent company ID equals
                    ' that row's company ID. For example, company 10 lists the rows with
                    ' PARENTCOMPANYID 10.
                    Me.usrGridExGeneric.GridEX.RootTable.ChildTables(0).DataMember = "ParenttoChild"
                    ' Child rows show no column headers and sit under the root table's headers.
                    Me.usrGridExGeneric.GridEX.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False

                Else
                    ' When the ChildTree preference is off, any earlier hierarchy is cleared so
                    ' the grid shows a flat list.
                    Me.usrGridExGeneric.GridEX.Hierarchical = False
                    Me.usrGridExGeneric.GridEX.HierarchicalExpandBoxStyle = Janus.Windows.GridEX.ExpandBoxStyle.Default
                    Me.usrGridExGeneric.GridEX.RootTable.ChildTables.Clear()
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CompanySHowChildTree")
        End Try
    End Sub

    ''' <summary>
    ''' The exception message is tested in a fixed order: date type mismatch, undefined column with
    ''' the repair tool present on host version 16.0, OLE DB security registration failure,
    ''' permission denied, and finally a path chosen by whether a log file exists. The four SQL
    ''' clause parameters are used only to rebuild the failing statement when the exception has no
    ''' inner exception.
    ''' </summary>
    Private Sub LogErrorRefreshData(ByVal ex As Exception, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode, ByVal SelectString As String, ByVal FromString As String, ByVal WhereString As String, ByVal OrderString As String)
        Try

            ' Both words must appear in the message, which points to a conversion between text and
            ' date-time values inside the query.
            If ex.Message.Contains("varchar") = True And ex.Message.Contains("datetime") = True Then
                Dim result As Integer = 0
                'Data type mismatch in criteria expression.

                Dim msg As String = String.Empty
                msg = "Error: the ACT! SQL server did not understand your current date format."
                msg += ControlChars.Cr & ControlChars.Cr & "Message: " & ControlChars.Cr & ex.Message
                msg += ControlChars.Cr & ControlChars.Cr & "Do you want to set it a a generic date time format?"

                ' The DialogResult is stored in an Integer and compared back against
                ' DialogResult.Yes.
                result = MessageBox.Show(msg, ex.Source, _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = DialogResult.Yes Then
                End If
            ElseIf ex.Message.Contains("Undefined column name") = True _
                   And File.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe") = True _
                   And FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart = 16 _
                   And FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMinorPart = 0 _
                   And File.Exists(Application.StartupPath & "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe") = True _
                Then
                ' This branch runs only when the message names an undefined column, the repair
                ' executable exists under the Plugins folder, and the running executable reports
                ' file version 16.0. The conditions are joined with And, not AndAlso, so the file
                ' and version checks run even when the message does not match.
                Dim result As Integer = 0
                'Error: the ACT! SQL server schema is out of date.
                'Message:
                'Undefined column name 'ACCOUNTEMAILADDRESS'. Error code: 80040e37
                'Do you want to run the DB Fixer from Swiftpage?
                Dim msg As String = String.Empty
                msg = "Error: the ACT! SQL server schema is out of date."
                msg += ControlChars.Cr & ControlChars.Cr & "Message: " & ControlChars.Cr & ex.Message
                msg += ControlChars.Cr & ControlChars.Cr & "Do you want to run the DB Fixer from Swiftpage?"

                result = MessageBox.Show(msg, ex.Source, _
                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = DialogResult.Yes Then
                    ' The reminder appears before the repair tool is launched, because the tool
                    ' asks the user to choose a database.
                    MessageBox.Show("Remember to select your database from the drop down menu on the next screen.", ex.Source, _
                       MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Dim webMigrationtool As Process = Nothing
                    Dim psi As New ProcessStartInfo
                    psi.FileName = Application.StartupPath & "\Plugins\Gallanex Computing\DBFixes\DBFixer_1600_OLEDB2_Trigger.exe"
                    psi.WindowStyle = ProcessWindowStyle.Normal
                    psi.UseShellExecute = True 'had to change this to true, as .net 4.5 changed the default to false
                    ' The launched tool is not waited on, so the restart question appears while
                    ' the repair tool may still be running.
                    webMigrationtool = Process.Start(psi)

                    result = MessageBox.Show("Act! needs to be restarted after running the DB Fixer." & ControlChars.Cr & ControlChars.Cr & "Restart now?", ex.Source, _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If result = DialogResult.Yes Then
                        ' The restart helper starts only if its file exists, but the exit command
                        ' is sent either way. Answering Yes therefore always closes the host
                        ' application.
                        Dim webArchive As String = Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v7.exe"
                        If File.Exists(webArchive) = True Then
                            Process.Start(webArchive)
                        End If
                        HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
                    End If
                End If
            ElseIf ex.Message.Contains("Cannot CoCreateInstance(CLSID_IOleDBSecurityImp)") = True Then
                'The Act! OLEDB security is not registered correctly.
                '
                'REASON: The Act! OLEDB reader threw this error.
                'MESSAGE: Cannot CoCreateInstance(CLSID_IOleDBSecurityImp). OLE DB Provider for Act! 2.1 Exceptions: SQLSTATE: 07002, NativeError: 0, Message: Cannot CoCreateInstance(CLSID_IOleDBSecurityImp). Error code: 80004005
                '
                'RESOLUTION: Act! may need to be reinstalled.
                MessageBox.Show("The Act! OLEDB security is not registered correctly." & ControlChars.Cr & ControlChars.Cr &
                                "REASON: The Act! OLEDB reader threw this error." & ControlChars.Cr & ControlChars.Cr &
                                "MESSAGE: " & ex.Message & ControlChars.Cr & ControlChars.Cr &
                                "RESOLUTION: Act! May need to be reinstalled.", "Impact Suite",
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ElseIf ex.Message.Contains("DB_SEC_E_PERMISSIONDENIED") = True Then
                ' A permission-denied message is reported as an inactivity timeout of the OLE DB
                ' reader, followed by an offer to restart.
                MessageBox.Show("The Act! OLEDB reader returned a PERMISSIONDENIED error." & ControlChars.Cr & ControlChars.Cr &
                                "REASON: The Act! OLEDB reader timeout out due to inactivity." & ControlChars.Cr & ControlChars.Cr &
                                "RESOLUTION: Act! needs to be restarted.", "Impact Suite",
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                ' The code pauses one second between the explanation and the restart question.
                System.Threading.Thread.Sleep(1000)
                Dim result = MessageBox.Show(UIStrings.Restart_now, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = DialogResult.Yes Then
                    ' This branch starts a different restart helper from the schema branch. As
                    ' there, the exit command is sent even when the helper file is missing.
                    Dim webExe As String = Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v12.exe"
                    If File.Exists(webExe) = True Then
                        Process.Start(webExe)
                    End If
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
                End If
            Else
                'no error handeling
                Dim logPath As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\LogErrors.txt"
                ' If a LogErrors.txt file exists in the support folder under the preference path,
                ' the interactive diagnostic dialog is shown; otherwise the error is only logged.
                ' The file's contents are not read here.
                If File.Exists(logPath) = True Then
                    'even if the exception is handled, we want to see the error message. See frmErrorOLEDB
                    Dim FullSQL As String = String.Empty
                    ' An inner exception's message takes the place of the SQL text. Otherwise the
                    ' four clauses are joined with single spaces: SELECT a, FROM t, WHERE x=1 and
                    ' an empty order clause give "SELECT a FROM t WHERE x=1 " with a trailing
                    ' space.
                    If ex.InnerException IsNot Nothing Then
                        FullSQL = ex.InnerException.Message
                    Else
                        FullSQL = SelectString & " " & FromString & " " & WhereString & " " & OrderString
                    End If

                    Dim frm As New frmErrorOLEDB(HostFramework, ex, FullSQL, HostFramework.CurrentDatabase)
                    ' The dialog result picks the next step. OK returns at once, Yes writes a
                    ' support e-mail, and Retry opens SQL diagnostics; any other result does
                    ' nothing more.
                    Dim frmReturn As DialogResult = frm.ShowDialog
                    ' The form is disposed right after its result is read; the branches below use
                    ' only the stored result.
                    frm.Dispose()
                    If frmReturn = Windows.Forms.DialogResult.OK Then
                        Return
                    ElseIf frmReturn = Windows.Forms.DialogResult.Yes Then
                        'contact support
                        Dim EmailSubject As String = "Error in ACT! ACTOLEDB2.1"
                        ' The body uses HTML line breaks. It carries the error text, the failing
                        ' SQL, the host product name and version, the database schema version, and
                        ' the file version of the assembly that called this method.
                        Dim Body As String = "Dear Support Team; <br/> " &
                                                   "I am getting an error when accessing my data " &
                                                   "via the ACT! OleDB Provider for Reporting 2.0.  The " &
                                                   "error I am receiving is: <br/><br/> " &
                                                    ex.Message & " <br/><br/> " &
                                                   "On this select statement: <br/><br/> " &
                                                   FullSQL & " <br/><br/> " &
                                                   "My ACT! version is: <br/> " &
                                                   HostApplication.ProductName & " " & HostApplication.ProductVersion & " <br/> " &
                                                   "Database Schema: " & HostFramework.ActDatabase.SchemaVersion & " <br/> " &
                                                        "Impact: " & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetCallingAssembly().Location).FileVersion.ToString & " <br/><br/> " &
                                                   "Thanks for your quick response."

                        ' The message is handed to the shared Outlook e-mail helper and not sent
                        ' directly over SMTP.
                        Email.SendEmailviaOutLook("Support@act.com", Body, EmailSubject, False, False, False, Nothing, True)
                    ElseIf frmReturn = Windows.Forms.DialogResult.Retry Then
                        ' Diagnostics rebuild the query from the control's current SQL fields, not
                        ' from the clauses passed to this method.
                        RunSQLDiagnostics()
                    End If
                Else
                    ' A message such as 'The multi-part identifier "C.NAME" could not be bound.'
                    ' is rewritten as 'The field "C.NAME"  is missing.', followed by two line
                    ' breaks and a request to add the field.
                    If ex.Message.Contains("The multi-part identifier ") = True And ex.Message.Contains("could not be bound.") = True Then
                        Dim msg As String = ex.Message.Replace("The multi-part identifier ", "The field ").Replace("could not be bound", " is missing") & ControlChars.Cr & ControlChars.Cr & "Please add this field to the list."
                        MessageBox.Show(msg, "Impact Suite", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If

                    ' Without the log file, the error is always logged, whether or not the
                    ' missing-field message was shown.
                    LogError.Write(ex, "LogErrorRefreshData")
                End If

            End If
        Catch exInner As Exception
            ' If handling the error fails, both the original and the new exception are logged, so
            ' neither reaches the caller.
            LogError.Write(ex, "LogErrorRefreshData:ex")
            LogError.Write(exInner, "LogErrorRefreshData:exLogError")
        End Try
    End Sub


    ''' <summary>
    ''' The four current SQL clause fields are joined with single spaces and shown in the diagnostic
    ''' form, opened modally with this control as owner.
    ''' </summary>
    Private Sub RunSQLDiagnostics()
        Dim QueryString As String = String.Empty
        QueryString = SQLCurrentSelect & " " & SQLCurrentFrom & " " & SQLCurrentWhere & " " & SQLCurrentOrder
        Dim frm As New frmSQLOLEDBDiag(HostFramework, Preferences, QueryString)
        frm.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Refresh the UI state of all the widgets that surround the maingrid.This shouldbe called after a change in position or selection of ACT records.
    ''' </summary>
    ''' <param name="RefreshList">if true, then refresh the list. This can save an extra call of refreshlist after this call.</param>
    ''' <remarks></remarks>
    Public Sub RefreshOptionsUI(ByVal RefreshList As Boolean)
        ' The private refresh runs first, so a list reload sees the toolbar state and filter
        ' bindings already updated.
        RefreshOptionsUI()
        If RefreshList = True Then Me.RefreshList()
    End Sub

    ''' <summary>
    ''' Refresh the UI state of all the widgets that surround the maingrid.This shouldbe called after a change in position or selection of ACT records.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshOptionsUI()
        ' Everything sits inside one outer Try. Each binding call also has its own Try, so a
        ' failure in one panel is logged under its own label and the later panels still bind. A
        ' failure outside those inner blocks stops the rest of the refresh.
        Try
            'First cleanup and check some pre-existing and pre-requistes
            If EntityTabMode <> GallanexEnumorators.EntityTabMode.Home Then
                Me.bbReportsSubItems.Visibility = BarItemVisibility.Never
                Me.bbNotificationSubItems.Visibility = BarItemVisibility.Never
                Me.bbAlertSubItems.Visibility = BarItemVisibility.Never
            End If
            ' History shows only the record navigation buttons, and only on Home; its list,
            ' details and details-panel buttons stay hidden.
            If Me.HostTableName = Classes.ACTData.ACTTableName.HISTORY Then
                If Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Home Then
                    Me.bbShowDetailsPanel.Visibility = BarItemVisibility.Never
                    Me.bbNavBack.Visibility = BarItemVisibility.Always
                    Me.bbList.Visibility = BarItemVisibility.Never
                    Me.bbDetails.Visibility = BarItemVisibility.Never
                    Me.bbNavFirst.Visibility = BarItemVisibility.Always
                    Me.bbNavBack.Visibility = BarItemVisibility.Always
                    Me.bbNavPosition.Visibility = BarItemVisibility.Always
                    Me.bbNavNext.Visibility = BarItemVisibility.Always
                    Me.bbNavLast.Visibility = BarItemVisibility.Always
                Else
                    Me.bbShowDetailsPanel.Visibility = BarItemVisibility.Never
                    Me.bbNavBack.Visibility = BarItemVisibility.Never
                    Me.bbList.Visibility = BarItemVisibility.Never
                    Me.bbDetails.Visibility = BarItemVisibility.Never
                    Me.bbNavFirst.Visibility = BarItemVisibility.Never
                    Me.bbNavBack.Visibility = BarItemVisibility.Never
                    Me.bbNavPosition.Visibility = BarItemVisibility.Never
                    Me.bbNavNext.Visibility = BarItemVisibility.Never
                    Me.bbNavLast.Visibility = BarItemVisibility.Never
                End If
            ElseIf Me.HostTableName = Classes.ACTData.ACTTableName.Activity Or Me.HostTableName = Classes.ACTData.ACTTableName.Opportunity _
                Or Me.HostTableName = Classes.ACTData.ACTTableName.ACTUser Or Me.HostTableName = Classes.ACTData.ACTTableName.User _
                Or Me.HostTableName = Classes.ACTData.ACTTableName.GroupHeader Then
                ' Activities, opportunities, users, ACT users and group headers never show the
                ' navigation or list and details buttons, whatever the tab or preference.
                Me.bbShowDetailsPanel.Visibility = BarItemVisibility.Never
                Me.bbNavBack.Visibility = BarItemVisibility.Never
                Me.bbList.Visibility = BarItemVisibility.Never
                Me.bbDetails.Visibility = BarItemVisibility.Never
                Me.bbNavFirst.Visibility = BarItemVisibility.Never
                Me.bbNavBack.Visibility = BarItemVisibility.Never
                Me.bbNavPosition.Visibility = BarItemVisibility.Never
                Me.bbNavNext.Visibility = BarItemVisibility.Never
                Me.bbNavLast.Visibility = BarItemVisibility.Never
            Else
                ' Other tables show the full button set only on Home, and only when
                ' Toolbars.Hidden is exactly TRUE. Any other value, empty included, hides the
                ' whole set.
                If Preferences.GetValue("Toolbars.Hidden") = "TRUE" Then
                    If EntityTabMode = GallanexEnumorators.EntityTabMode.Home Then
                        Me.bbShowDetailsPanel.Visibility = BarItemVisibility.Always
                        Me.bbNavBack.Visibility = BarItemVisibility.Always
                        Me.bbList.Visibility = BarItemVisibility.Always
                        Me.bbDetails.Visibility = BarItemVisibility.Always
                        Me.bbNavFirst.Visibility = BarItemVisibility.Always
                        Me.bbNavBack.Visibility = BarItemVisibility.Always
                        Me.bbNavPosition.Visibility = BarItemVisibility.Always
                        Me.bbNavNext.Visibility = BarItemVisibility.Always
                        Me.bbNavLast.Visibility = BarItemVisibility.Always
                    Else
                        Me.bbShowDetailsPanel.Visibility = BarItemVisibility.Never
                        Me.bbNavBack.Visibility = BarItemVisibility.Never
                        Me.bbList.Visibility = BarItemVisibility.Never
                        Me.bbDetails.Visibility = BarItemVisibility.Never
                        Me.bbNavFirst.Visibility = BarItemVisibility.Never
                        Me.bbNavBack.Visibility = BarItemVisibility.Never
                        Me.bbNavPosition.Visibility = BarItemVisibility.Never
                        Me.bbNavNext.Visibility = BarItemVisibility.Never
                        Me.bbNavLast.Visibility = BarItemVisibility.Never
                    End If
                Else
                    Me.bbShowDetailsPanel.Visibility = BarItemVisibility.Never
                    Me.bbNavBack.Visibility = BarItemVisibility.Never
                    Me.bbList.Visibility = BarItemVisibility.Never
                    Me.bbDetails.Visibility = BarItemVisibility.Never
                    Me.bbNavFirst.Visibility = BarItemVisibility.Never
                    Me.bbNavBack.Visibility = BarItemVisibility.Never
                    Me.bbNavPosition.Visibility = BarItemVisibility.Never
                    Me.bbNavNext.Visibility = BarItemVisibility.Never
                    Me.bbNavLast.Visibility = BarItemVisibility.Never
                End If

            End If

            'enable or disable the list of date ranges, this also needs to be activated LostFocus, and via the other control
            Dim isEnabled As Boolean = HostFramework.IsLoggedOn
            ' The four filter panels follow the host framework's logged-on state and stay disabled
            ' while it reports no logon.
            GridEX_DateRange.Enabled = isEnabled
            GridEX_AvailUsers.Enabled = isEnabled
            GridEX_Custom1.Enabled = isEnabled
            GridEX_ColorRules.Enabled = isEnabled
            If Preferences.GetValue(String.Concat(EntityName, ".Filter.CurrentDateRange")) = "" Then
                ' An empty stored date range is saved as "0", which is the value that gets the
                ' normal colours below.
                Preferences.SetValue(String.Concat(EntityName, ".Filter.CurrentDateRange"), "0")
            End If
            Dim FontColor As Color = Color.White
            ' A brightness below 0.75 gives light grey text, and 0.75 or above gives black. For
            ' example, 0.6 fails the first two tests, passes the third and gives LightGray, while
            ' 0.8 gives Black.
            If ThemeBackgroundColor.GetBrightness < 0.25 Then 'theme color is close to black
                FontColor = Color.LightGray
            ElseIf ThemeBackgroundColor.GetBrightness < 0.5 Then
                FontColor = Color.LightGray
            ElseIf ThemeBackgroundColor.GetBrightness < 0.75 Then
                FontColor = Color.LightGray
            Else
                FontColor = Color.Black
            End If

            Dim DateRangeErrorStatus As Boolean = False

            ' With "0", the date panel, list and popup take the theme background and the computed
            ' font colour when theming is on, or white and black when it is off. Any other value
            ' paints them pale yellow with red text, so a set range stands out.
            If Preferences.GetValue(String.Concat(EntityName, ".Filter.CurrentDateRange")) = "0" Then
                If Me.ThemeStatus = True Then
                    GridEX_DateRange.BackColor = ThemeBackgroundColor
                    GridEX_DateRange.ForeColor = FontColor
                    lstDateRanges.BackColor = ThemeBackgroundColor
                    riccPopupDateRange.Appearance.BackColor = ThemeBackgroundColor
                Else
                    GridEX_DateRange.BackColor = Color.White
                    GridEX_DateRange.ForeColor = Color.Black
                    lstDateRanges.BackColor = Color.White
                    riccPopupDateRange.Appearance.BackColor = Color.White
                End If
            Else
                GridEX_DateRange.BackColor = Color.FromArgb(255, 255, 192)
                GridEX_DateRange.ForeColor = Color.Red
                lstDateRanges.BackColor = Color.FromArgb(255, 255, 192)
                riccPopupDateRange.Appearance.BackColor = Color.FromArgb(255, 255, 192)
            End If

            Try
                ' The column drop-down is loaded first. If it fails, the error is logged and the
                ' bindings after it still run.
                LoadColumnDropDown()
            Catch ex As Exception
                LogError.Write(ex, "LoadGridExLayoutList")
            End Try

            Try
                'Notifications - Color Rules
                RefreshColors(Preferences.ColorRulesFileName, True)
            Catch ex As Exception
                LogError.Write(ex, "RefreshColors")
            End Try

            Try
                ' The query list is bound from the file name held in preferences, after the colour
                ' rules are applied.
                BindQueries(Preferences.QueriesFileName)

            Catch ex As Exception
                LogError.Write(ex, "BindQueries")
            End Try

            Try
                Dim ExtendAvail As String = String.Empty
                If Me.ParentForm IsNot Nothing Then
                    ' Form names are compared in upper case, so case in the parent form name does
                    ' not matter. Inside either dashboard form, the available-users file key gets
                    ' a .Dashboard suffix, so entity Contact becomes Contact.Dashboard.
                    If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Or Me.ParentForm.Name.ToUpper = "DashboardDesignerForm".ToUpper Then
                        ExtendAvail = ".Dashboard"
                    End If
                End If

                BindAvailUsers(Preferences.AvailUsersFileName(EntityName & ExtendAvail, EntityTabMode))
            Catch ex As Exception
                LogError.Write(ex, "BindAvailUsers")
            End Try

            Try
                BindPanelCustom1()
            Catch ex As Exception
                LogError.Write(ex, "BindPanelCustom1")
            End Try

            Try
                BindPanelCustom2()
            Catch ex As Exception
                LogError.Write(ex, "BindPanelCustom2")
            End Try

            Try
                ' The date range is bound last among the panels, after its colours have been set
                ' above.
                BindDateRange(True)
            Catch ex As Exception
                LogError.Write(ex, "BindDateRange")
            End Try


            ' Only Browse mode on activities or opportunities makes the filter panel button
            ' visible. In every other case its visibility is left as it was.
            If EntityViewMode = GallanexEnumorators.EntityViewMode.Browse And Me.HostTableName = Classes.ACTData.ACTTableName.Activity Then
                Me.bbShowPanelFilter.Visibility = BarItemVisibility.Always
            ElseIf EntityViewMode = GallanexEnumorators.EntityViewMode.Browse And Me.HostTableName = Classes.ACTData.ACTTableName.Opportunity Then
                Me.bbShowPanelFilter.Visibility = BarItemVisibility.Always
            Else
            End If

            ' The key joins view mode and tab mode, for example
            ' Browse.Home.GridExFont.AllowResizing. Only the exact value FALSE hides the four
            ' font-size buttons; anything else, including an empty value, shows them.
            If PreferencesEntity.GetValue(String.Concat(EntityViewMode.ToString, ".", EntityTabMode.ToString, ".GridExFont.AllowResizing")) = "FALSE" Then
                Me.uiBtnFontSmaller.Visible = False
                Me.uiBtnFontLarger.Visible = False
                Me.uiBtnFontTaller.Visible = False
                Me.uiBtnFontShorter.Visible = False
            Else
                Me.uiBtnFontSmaller.Visible = True
                Me.uiBtnFontLarger.Visible = True
                Me.uiBtnFontTaller.Visible = True
                Me.uiBtnFontShorter.Visible = True
            End If
        Catch ex As Exception
            ' Errors that escape the inner blocks are logged here and not rethrown, so callers
            ' such as the public overload still go on to refresh the list.
            LogError.Write(ex, "RefreshOptionsUI")
        End Try
    End Sub
#End Region

End Class
