' Exports database views to files: the user opens a .pad file, signs in through frmLogin, ticks
' view names read from ACT_COLUMNS, and each ticked view is written to a CSV or XML file in the
' folder shown in txtExportDirectory. Before any of this, the Shown handler works out the session
' type, picks a registration data folder and sets ProductMode; any mode other than Registered
' later limits every SELECT to 50 rows. Control runs from OpenPadFile to ACTLogin to
' PopulateParentTable, then from ExportNow through ExportTable to ExportToCSV or WriteXml, with
' RollUpNotes and removeRtfObjects preparing memo and note text on the way. Every step appends to
' a log file inside the export folder through SaveTextToFile, and ExportTable and RollUpNotes add
' to the shared ErrorCount that ExportNow reads at the end. RefreshUI must run after any change to
' the ticked views or the folder so that the export buttons match the current state.
Option Explicit On

Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports System.Text.RegularExpressions

Imports System.Threading

''' <summary>
''' Main window of the exporter. Its fields keep the licence mode, the signed-in connection and the
''' export folder for the whole life of the window, so signing in again replaces them rather than
''' starting a new window.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Plug-in identifiers. Within this class only Exporter is used, through the PluginMode
    ''' constant; the registration calls below take their identifier from a separate library
    ''' enumeration instead.
    ''' </summary>
    Enum PluginModes
        Impact = 1
        Tables = 10
        TablesWeb = 11
        ContactList = 20
        CompanyList = 30
        GroupList = 40
        OpportunityList = 50
        HistoryList = 60
        NoteList = 70
        RelationList = 80
        TaskList = 90
        Calendar = 100
        ReportDesigner = 210
        ReportRuntime = 211
        QueryDesigner = 212
        DashBoard = 300
        Components = 400
        ProjectImpact = 1000
        TabIndicator = 1001
        Stellar = 1002
        CreateMultipleActivities = 1003
        SmartNotes = 1004
        Exporter = 2000
        HistoryButtons = 3000
        TimelineEX = 4000
    End Enum

    ''' <summary>
    ''' Licence states. Shown maps Unregistered to DemoMode, while Expired is kept as it is;
    ''' ExportNow and ExportTable treat every value except Registered as demo, which means the
    ''' warning and the 50-row limit.
    ''' </summary>
    Enum ProductModes As Integer
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum

    ''' <summary>
    ''' Kind of login session, worked out in Shown from the SessionName environment variable. Any
    ''' value other than PC moves the registration data into the per-user roaming folder. Unknown is
    ''' never assigned in this class.
    ''' </summary>
    Enum SessionTypes As Integer
        Unknown = -1
        PC = 0
        TerminalServer = 1
        Citrix = 2
    End Enum

    ' The license mode.
    Dim ProductMode As ProductModes = ProductModes.DemoMode

    ' The session type.
    Dim SessionType As SessionTypes = SessionTypes.PC

    ' The registration handler.
    Friend Registration As Registration

    ' The plug-in ID.
    Const PluginMode As PluginModes = PluginModes.Exporter

    ''' <summary>
    ''' Shared assembly details. GetRegTrialMarkerNameAndPath takes FileNamePlugin from it to name
    ''' the trial marker folder.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfoEx

    ''' <summary>
    ''' Set together by ACTLogin from the login dialog once the user accepts it.
    ''' CurrentConnectionString feeds every query in this class, and CurrentDatabase names the
    ''' default export folder.
    ''' </summary>
    Private CurrentPadFile As String = String.Empty
    Private CurrentDatabase As String = String.Empty
    Private CurrentConnectionString As String = String.Empty
    Private CurrentUserName As String = String.Empty
    Private CurrentMyRecordTable As DataTable

    ''' <summary>
    ''' Folder of the last .pad file picked. It starts empty, so the first OpenPadFile call fails
    ''' the Directory.Exists check and starts in My Documents.
    ''' </summary>
    Private LastPadPath As String = String.Empty

    ''' <summary>
    ''' A bare file name that is always joined to the export folder. If it already exists there, a
    ''' real export treats that as an earlier export and asks before replacing it.
    ''' </summary>
    Private LogFileName As String = "_Log.txt"

    ''' <summary>
    ''' Errors counted during one export run. ExportNow resets it, and ExportTable and RollUpNotes
    ''' increase it. A non-zero value makes ExportNow write an error footer, offer the log and
    ''' return False.
    ''' </summary>
    Private ErrorCount As Integer = 0

    ' This is the only rich text that we want to use. 
    Private rtfText As RichTextBox

    ''' <summary>
    ''' Creates the single RichTextBox that ExportToCSV and RollUpNotes reuse to turn RTF into plain
    ''' text. If creating it fails, the message is shown and rtfText stays Nothing, so those later
    ''' conversions fall into their own catch blocks.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Forms designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            rtfText = New RichTextBox
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Licensing runs when the window is first shown, not in the constructor, so the form's toolbar
    ''' and demo label already exist when their visibility is set. Product SKU, name, registration
    ''' file, description and about page all come from the library for the Exporter identifier.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown


        ' Set the registration file.
        Dim ProductSKU As String = GallanexEnumorators.GetProductSKU(GallanexEnumorators.PluginMode.Exporter)
        Dim ProductName As String = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Exporter)
        Dim ProductRegFile As String = GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.Exporter)
        Dim ProductMarketingBlurb As String = GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.Exporter)
        Dim ProductAboutWebPage As String = GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.Exporter)

        Try


            ' Default registration folder from the library. The session checks below may replace
            ' it with a shared or a per-user folder.
            Dim RegistrationPath As String = Registration.GetRegistrationDataPath(My.Application.Info.AssemblyName)
            ' The trial marker folder sits in local application data and does not depend on the
            ' session type.
            Dim RegTrialMarkerNameAndPath As String = GetRegTrialMarkerNameAndPath()

            Try
                ' Get the current session name.
                If Not System.Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                    ' The first three letters of the upper-cased session name choose the case, for
                    ' example "RDP-Tcp#3" gives "RDP" and "Console" gives "CON". A name shorter
                    ' than three characters makes Substring throw, and the Catch below then picks
                    ' the type from the operating system alone.
                    Select Case System.Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)

                        Case "ICA"
                            SessionType = SessionTypes.Citrix
                        Case "RDP"
                            Try
                                ' A remote desktop session on a server OS counts as
                                ' TerminalServer, and on a workstation OS as PC. Both set the
                                ' common application data folder, but for TerminalServer the check
                                ' after this block replaces it with the roaming folder.
                                If OSInfo.GetIsOSServer Then
                                    SessionType = SessionTypes.TerminalServer
                                    ' We are in a TS session so override the default settings.
                                    ' This needs to be set to show all users.
                                    RegistrationPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V10\\" & My.Application.Info.AssemblyName & "\"
                                Else
                                    SessionType = SessionTypes.PC
                                    ' We are local.

                                    ' This needs to be shared by all users on the server. Since were on a PC we need to change it to point to the common data area.
                                    RegistrationPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V10\\" & My.Application.Info.AssemblyName & "\"

                                End If
                            Catch ex As Exception
                                ' Prevent null errors on IPC servers with the environment Var.
                                SessionType = SessionTypes.TerminalServer
                            End Try
                        ' Local console session: registration data goes to the common application
                        ' data folder, which every user of the machine shares.
                        Case "CON"
                            SessionType = SessionTypes.PC
                            ' We are local.

                            ' This needs to be shared by all users on the server. Since were on a PC we need to change it to point to the common data area.
                            RegistrationPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V10\\" & My.Application.Info.AssemblyName & "\"

                        ' Any other session name keeps the library's default registration folder.
                        Case Else
                            SessionType = SessionTypes.PC
                            ' We are local.
                    End Select
                Else
                    SessionType = SessionTypes.PC
                    ' We are local.
                End If
            Catch ex As Exception
                ' Fallback when reading or parsing the session name fails: a server OS is assumed
                ' to be a multi-user session, anything else a local PC. The failure is logged.
                If OSInfo.GetIsOSServer Then
                    SessionType = SessionTypes.TerminalServer
                Else
                    SessionType = SessionTypes.PC
                End If
                LogError.Write(ex, "GetEnvironmentVariable:SessionName")
            End Try ' Get Session type.

            ' Remote and ICA sessions keep registration data in each user's roaming application
            ' data folder. This overrides any path set above.
            If SessionType <> SessionTypes.PC Then
                ' For TS and Citrix use an app cache for intermediate storage.
                RegistrationPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V10\\" & My.Application.Info.AssemblyName & "\"
            End If

            ' Register here so I get 'The plug-in is in demo mode. Would you like to purchase it now ?'

            Try

                Cursor.Current = Cursors.WaitCursor

                ' The registration object gets the product details, the product version of the
                ' running assembly's file, and the folders chosen above. It is only queried below
                ' when no unlock file grants access.
                Dim oRegistration As New Registration(Nothing, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), GallanexEnumorators.PluginMode.Exporter, ProductSKU, FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion, ProductName, My.Application.Info.AssemblyName, ProductRegFile, ProductMarketingBlurb, ProductAboutWebPage, False, False, RegistrationPath, RegTrialMarkerNameAndPath)

                ' Are we unlocked?
                Dim UnlockPath As String = System.Windows.Forms.Application.StartupPath & "\" & ProductSKU & ".licx"

                If System.IO.File.Exists(UnlockPath) Then
                    ' We might be unlocked.
                    Dim LicHash As String = Gallanex.Common.Utilities.Computer.GetTextFromFile(UnlockPath)
                    ' The file's text is decrypted by the library and compared with a fixed
                    ' expected text. A match sets Registered directly and skips the registration
                    ' check below.
                    Dim Unlocked As String = Gallanex.Common.Utilities.Security.Decrypt(LicHash)
                    If Unlocked = "cyberclean" Then
                        ' We are unlocked.
                        ProductMode = ProductModes.Registered
                    End If
                Else
                End If 'Look for a valid license.

                If Not ProductMode = ProductModes.Registered Then
                    ' With no valid unlock file, the mode comes from the registration object.
                    ProductMode = oRegistration.GetRegistrationMode(False, True)
                End If

                '--- Get the current license mode for the registration this will determine the mode.
                '--- the plug-in is running in.

                '--- Check to make sure that the current mode is not unregistered. Change it to 
                '--- Demo mode if it is.
                If ProductMode = ProductModes.Unregistered Then
                    ProductMode = ProductModes.DemoMode
                End If 'Check unregistered. If so change to Demo.

                ' The buy button and the demo label are shown for every mode except Registered.
                If Not ProductMode = ProductModes.Registered Then
                    ToolStripBtnBuyNow.Visible = True
                    lblDemoMode.Visible = True
                Else
                    ToolStripBtnBuyNow.Visible = False
                    lblDemoMode.Visible = False
                End If

                ' Restores the normal cursor. If registration throws, the catch below only logs,
                ' and ProductMode keeps whatever value it had, starting from DemoMode.
                Cursor.Current = Cursors.Default
            Catch ex As Exception
                LogError.Write(ex, "ACTAPP_AfterLogon:Register")
            End Try ' Register product.

        Catch ex As Exception
            LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
        End Try 'Get Env VAr


    End Sub

    ''' <summary>
    ''' Builds the trial marker folder: local application data, a product folder, then the plug-in
    ''' file name from AssemblyInfo, ending with a backslash. Returns an empty string and logs the
    ''' error if building the path throws.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        ' Get and or set the system registration values.
        Try
            Dim strRegPath As String = String.Empty

            strRegPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V10\\" & AssemblyInfo.FileNamePlugin & "\"

            GetRegTrialMarkerNameAndPath = strRegPath

        Catch ex As Exception
            LogError.Write(ex, "GetRegTrialMarkerNameAndPath")
            Return String.Empty
        End Try
    End Function

    Private Sub ToolStripBtnACTLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenPadFile()
    End Sub

    ''' <summary>
    ''' Closes the main window.
    ''' </summary>
    Private Sub ToolStripBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnExit.Click
        Close()
    End Sub

    Private Sub LogIntoACTDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenPadFile()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Unlike Exit, this keeps the window open and only resets it to the signed-out state through
    ''' CloseUI.
    ''' </summary>
    Private Sub ToolStripBtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripBtnClose.Click
        CloseUI()
    End Sub



    ''' <summary>
    ''' Test runs the full query and conversion path without writing data files. The log file is
    ''' still appended to, and the success message appears only when ExportNow returns True, meaning
    ''' no errors were counted.
    ''' </summary>
    Private Sub ToolStripBtnTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripBtnTest.Click
        If ExportNow(True) Then
            MessageBox.Show("Test completed with no errors.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

#Region "Process Events"

    ''' <summary>
    ''' Lets the user pick a .pad file, starting in the last folder used when it still exists, then
    ''' hands the file to ACTLogin. The folder is remembered after ACTLogin returns, even if the
    ''' login dialog was cancelled.
    ''' </summary>
    Private Sub OpenPadFile()
        Try
            Dim myOpenFileDialog As New OpenFileDialog()
            myOpenFileDialog.Filter = "ACT! Database (*.pad)|*.pad"
            If Directory.Exists(LastPadPath) Then
                myOpenFileDialog.InitialDirectory = LastPadPath
            Else
                myOpenFileDialog.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            End If
            myOpenFileDialog.Title = My.Application.Info.ProductName
            ' RestoreDirectory puts the process's current directory back after the dialog closes,
            ' so relative paths elsewhere are not affected by where the user browsed.
            myOpenFileDialog.RestoreDirectory = True
            If myOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                ACTLogin(myOpenFileDialog.FileName, String.Empty)
                LastPadPath = System.IO.Path.GetDirectoryName(myOpenFileDialog.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("OpenPadFile: " & ex.Message(), "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Signs in to the database of a .pad file. If the given file is missing, the user is asked for
    ''' one, and cancelling that returns False. When the login dialog is accepted, the connection
    ''' details are copied into the Current fields and the table list and controls are set up. When
    ''' it is declined, CloseUI resets the window. Every path that reaches the end without a Return
    ''' yields the default False, and the callers shown ignore the result.
    ''' </summary>
    Private Function ACTLogin(ByVal LastPadFile As String, ByVal Lastusr As String) As Boolean
        Try

            ' Open file
            If Not File.Exists(LastPadFile) Then

                Dim myOpenFileDialog As New OpenFileDialog()
                myOpenFileDialog.Filter = "ACT! Database (*.pad)|*.pad"
                myOpenFileDialog.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
                myOpenFileDialog.Title = My.Application.Info.ProductName
                If myOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    LastPadFile = myOpenFileDialog.FileName()
                Else
                    Return False
                End If

            End If 'File exists

            ' OpenPadFile passes an empty user name, so the login dialog gets no user preset from
            ' here.
            Dim Login As New frmLogin(LastPadFile, Lastusr)

            If Login.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                CurrentPadFile = Login.getSelectedPadFile
                CurrentDatabase = Login.CurrentDatabase
                CurrentConnectionString = Login.ConnectionString
                CurrentUserName = Login.UserName
                ' The status bar shows the pad file the dialog reports, which may differ from the
                ' path passed in.
                ToolStripStatusLabel1.Text = Login.getSelectedPadFile

                lstParentTable.Enabled = True
                ToolStripBtnClose.Enabled = True
                ToolStripBtnTest.Enabled = True
                chkRemovePicts.Enabled = True
                ' Must come after CurrentConnectionString is set above, because
                ' PopulateParentTable queries through it.
                PopulateParentTable()
                btnSelectAll.Enabled = True
                btnSelectNone.Enabled = True
                lstParentTable.Enabled = True
                chkSystemTables.Enabled = True
                chkRollUpNotes.Enabled = True

                ' A default folder on the desktop is named after the database, for example "Export
                ' Sales" for a database named Sales. It is only set when the box is empty, so a
                ' folder chosen earlier survives a new sign-in, although CloseUI empties it.
                If txtExportDirectory.Text = String.Empty Then
                    ' Set a default path.
                    txtExportDirectory.Text = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\Export " & CurrentDatabase
                End If

                ' Enables the export buttons to match the newly filled list and folder.
                RefreshUI()
            Else
                CloseUI()
            End If
        Catch ex As Exception
            MessageBox.Show("LoginToACTDatabase: " & ex.Message(), "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

#End Region 'Process Events

#Region "Table Processing"


    ''' <summary>
    ''' Rebuilds the list of view names and keeps the user's ticks. Ticked names are saved first,
    ''' the list is cleared and refilled from the database, and then any saved name that is still
    ''' listed is ticked again. For example, a ticked view stays ticked when system tables are
    ''' switched on, but a view that the filter now hides simply loses its tick.
    ''' </summary>
    Private Sub PopulateParentTable()
        Try
            Dim Checked As New ArrayList

            For i = 0 To lstParentTable.Items.Count - 1
                Dim state As CheckState = lstParentTable.GetItemCheckState(i)

                If state = CheckState.Checked Then
                    Checked.Add(lstParentTable.Items.Item(i))
                End If
            Next i

            lstParentTable.Items.Clear()

            Dim dtTables As New DataTable("PROVIDER_VIEWNAME")

            ' One row per distinct view name in ACT_COLUMNS, sorted by name. Names are upper-cased
            ' when added, so the re-tick step compares upper-case strings.
            dtTables = Data.GetDataTable(CurrentConnectionString, "SELECT DISTINCT PROVIDER_VIEWNAME FROM ACT_COLUMNS ORDER BY PROVIDER_VIEWNAME", "PROVIDER_VIEWNAME")
            ' Load the listbox.
            For Each drWhereClause As DataRow In dtTables.Rows
                ' This view is left out whether or not system tables are shown.
                If Not drWhereClause("PROVIDER_VIEWNAME").ToString.ToUpper = "SYNC_DBMAP_SESSION" Then
                    If chkSystemTables.CheckState = CheckState.Checked Then
                        ' Load all tables, including secondary tables
                        lstParentTable.Items.Add(drWhereClause("PROVIDER_VIEWNAME").ToString.ToUpper)
                    Else
                        ' Load only non-secondary tables
                        Dim viewName As String = drWhereClause("PROVIDER_VIEWNAME").ToString.ToUpper
                        ' Select Case True runs the first case whose condition is True. Every
                        ' listed case has an empty body, so a matching view is skipped and only
                        ' Case Else adds it. The prefix cases hide views such as CONTACT_NOTE,
                        ' while a bare name such as CONTACT has no underscore suffix and still
                        ' reaches Case Else.
                        Select Case True
                            Case viewName = "ACCESSOR"
                            Case viewName = "ACT_COLUMNS"
                            Case viewName = "ACT_DATABASE_CONFIG"
                            Case viewName = "ACT_FOREIGN_KEYS"
                            Case viewName = "ACT_LOCALSTRING"
                            Case viewName = "ACT_PRIMARY_KEYS"
                            Case viewName = "ACT_TABLES"
                            Case viewName.StartsWith("CONTACT_")
                            Case viewName.StartsWith("COMPANY_")
                            Case viewName.StartsWith("GROUP_")
                            Case viewName.StartsWith("OPPORTUNITY_")
                            Case viewName = "SYNC_DATABASE"
                            Case viewName = "SYNC_DBMAP_INFORMATION"
                            Case viewName = "SYNC_DBMAP_INFORMATION_HISTORY"
                            Case viewName = "SYNC_DBMAP_SESSION"
                            Case viewName = "SYNC_LOG_ADD"
                            Case viewName = "SYNC_LOG_DELETE"
                            Case viewName = "SYNC_LOG_EXCEPTION"
                            Case viewName = "SYNC_LOG_FILE"
                            Case viewName = "SYNC_LOG_UPDATE"
                            Case viewName = "SYNC_SUBSCRIPTION"
                            Case viewName = "SYNCSET"
                            Case viewName = "SYNCSET_ACCESSOR"
                            Case viewName = "ACTIVITY_TYPE"
                            Case viewName = "TOOLKITEXTENDED_ACTV"
                            Case viewName = "GALLANEX_RELATION"
                            Case viewName = "HISTORY_TYPE"
                            Case viewName = "LOGON_HISTORY"
                            Case viewName = "MY_RECORD_CONTACT"
                            Case viewName = "PICKLIST"
                            Case viewName = "PICKLIST_ITEM"
                            Case viewName = "PROCESS"
                            Case viewName = "STAGE"
                            Case viewName = "PRODUCT"
                            Case viewName = "RESOURCE"
                            Case viewName = "TEAM_USER"
                            Case Else
                                ' Only add normal looking tables.
                                lstParentTable.Items.Add(drWhereClause("PROVIDER_VIEWNAME").ToString.ToUpper)
                        End Select

                    End If
                End If
            Next drWhereClause

            ' ArrayList.Contains compares strings by value, so a name ticked before the rebuild is
            ' found again even though the list now holds new string instances.
            For i = 0 To lstParentTable.Items.Count - 1
                If Checked.Contains(lstParentTable.Items.Item(i)) Then
                    lstParentTable.SetItemChecked(i, True)
                End If
            Next i

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region 'Table Processing

    ''' <summary>
    ''' Switching system tables rebuilds the list, keeping ticks, and refreshes the buttons, since
    ''' ticked views may have disappeared.
    ''' </summary>
    Private Sub chkSystemTables_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSystemTables.CheckedChanged
        PopulateParentTable()
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Runs one export or test over every ticked view and returns True only when no error was
    ''' counted. It creates the folder, handles an existing log, opens a progress window, writes a
    ''' log header, calls ExportTable for each ticked view, then writes a footer or an error
    ''' summary. If an unexpected exception reaches the outer Catch, the function ends with the
    ''' default False.
    ''' </summary>
    Private Function ExportNow(ByVal testmode As Boolean) As Boolean
        Try

            ' Comparisons evaluate left to right, so this is (ProductMode = Registered) = False,
            ' which is True for every non-registered mode. The warning is shown and the export
            ' then carries on.
            If ProductMode = ProductModes.Registered = False Then
                MessageBox.Show("The product is in demo mode." & Chr(13) & Chr(13) & "Only the first 50 records from each table will be exported.", "Exporter", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            End If

            ' Creates the export folder, including any missing parent folders, when it does not
            ' exist yet.
            If Not Directory.Exists(txtExportDirectory.Text) Then
                Directory.CreateDirectory(txtExportDirectory.Text & "\")
            End If
            ' Only a real export asks about an existing log. Answering No aborts, and answering
            ' Yes deletes just the log; data files are overwritten later as each view is written.
            ' A test run appends to any existing log.
            If Not testmode Then
                If File.Exists(txtExportDirectory.Text & "\" & LogFileName) Then
                    If MessageBox.Show("Files exist in this location.                        " & Chr(13) & Chr(13) & "Replace files?", "Exporter", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Return False
                    Else
                        File.Delete(txtExportDirectory.Text & "\" & LogFileName)
                    End If
                End If
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Counts the ticked views so the outer progress bar can advance one step per view.
            Dim tableCount As Integer = 0
            For i = 0 To lstParentTable.Items.Count - 1
                Dim state As CheckState = lstParentTable.GetItemCheckState(i)
                If state = CheckState.Checked Then
                    tableCount = tableCount + 1
                End If
            Next i

            Dim oProgressBar As New frmProgressBarwithTitle
            oProgressBar.Text = "Exporter progress"
            oProgressBar.lblTitle.Text = "Collecting data..."
            oProgressBar.ProgressBar1.Value = 1
            oProgressBar.ProgressBar1.Maximum = tableCount
            oProgressBar.Show(Me)
            oProgressBar.Refresh()

            ' Each SaveTextToFile call opens the log, appends one line and closes it again, so the
            ' log stays readable even if the export stops part way.
            SaveTextToFile("-------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Export started at " & Now.ToString, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("-------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)

            SaveTextToFile("-------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Table count = " & tableCount.ToString, txtExportDirectory.Text & "\" & LogFileName)
            ' IIf returns Object, so + here joins it to the string as text, giving "Output format
            ' = CSV" or "Output format = XML".
            SaveTextToFile("Output format = " + IIf(radCSV.Checked, "CSV", "XML"), txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("-------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)

            ' Finished is shown but disabled while exporting, and enabled once the run ends, so
            ' the user can open the folder later.
            btnFinished.Visible = True
            btnFinished.Enabled = False
            Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor

            ' Reset before the loop so the count covers only this run.
            ErrorCount = 0

            Dim EmergencyExit As Boolean = False

            For i = 0 To lstParentTable.Items.Count - 1
                Dim state As CheckState = lstParentTable.GetItemCheckState(i)
                If state = CheckState.Checked Then
                    If testmode Then
                        oProgressBar.lblTitle.Text = "Testing " + lstParentTable.Items.Item(i) + "..."
                    Else
                        oProgressBar.lblTitle.Text = "Exporting " + lstParentTable.Items.Item(i) + "..."
                    End If
                    ' Advances by the bar's Step for each view. DoEvents then repaints the window
                    ' and lets the progress window record an Escape key press.
                    oProgressBar.ProgressBar1.PerformStep()
                    oProgressBar.ProgressBar1.Invalidate()
                    Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor

                    ' See if we bailed early.
                    If oProgressBar.EscapeKeyPressed = True Then
                        If MessageBox.Show("Stop exporting?", "Exporter", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            EmergencyExit = True
                            Exit For
                        Else
                            oProgressBar.EscapeKeyPressed = False
                        End If
                    End If

                    ' ExportTable handles its own failures by logging them and increasing
                    ' ErrorCount, so one bad view does not stop the others.
                    ExportTable(CStr(lstParentTable.Items.Item(i)), testmode, oProgressBar, chkConvertToASCII.Checked)

                End If
            Next i
            ' Fills the bar and pauses for one second so the finished state is visible before the
            ' progress window closes.
            oProgressBar.ProgressBar1.Value = oProgressBar.ProgressBar1.Maximum
            oProgressBar.ProgressBar1.Invalidate()
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            Thread.Sleep(1000)

            oProgressBar.Close()
            btnFinished.Enabled = True

            ' When errors were counted, an error footer is logged, the log can be opened with its
            ' associated program, and False is returned so the callers skip their success
            ' messages.
            If ErrorCount > 0 Then
                SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile(ErrorCount.ToString("N0") & " errors occured ", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                If MessageBox.Show(ErrorCount.ToString("N0") & " errors occured during the export. View the log file now?", "Export", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    System.Diagnostics.Process.Start(txtExportDirectory.Text & "\" & LogFileName)
                End If
                Return False
            End If 'Error log

            ' Success footer, written only when no errors were counted.
            SaveTextToFile("-------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Export completed " & Now.ToString, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("-------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)

            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show("Export error: " & ex.Message(), "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Exports one view: it builds and runs the SELECT, optionally adds a notes column, optionally
    ''' converts memo text to plain text, logs the row count and, unless testing, writes
    ''' tableName.csv or tableName.xml into the export folder. Every exception ends in the Catch at
    ''' the bottom, which logs the SELECT used and counts one error.
    ''' </summary>
    Private Sub ExportTable(ByVal tableName As String, ByVal testmode As Boolean, ByVal oProgressBar As frmProgressBarwithTitle, ByVal ConvertToASCII As Boolean)

        Dim strSelect As String = String.Empty

        Try

            If ProductMode = ProductModes.Registered Then
                ' The column list comes from the library, which also gets the log path and the
                ' progress window. Registered mode selects all rows, and any other mode adds TOP
                ' 50. The view name is wrapped in brackets.
                strSelect = "SELECT " & Data.getAllFieldsForTable(tableName, CurrentConnectionString, txtExportDirectory.Text & "\" & LogFileName, oProgressBar, ConvertToASCII) & " FROM [" & tableName & "]"
            Else
                strSelect = "SELECT top 50 " & Data.getAllFieldsForTable(tableName, CurrentConnectionString, txtExportDirectory.Text & "\" & LogFileName, oProgressBar, ConvertToASCII) & " FROM [" & tableName & "]"
            End If


            ' With the date range option, views that match the listed prefixes or names get no
            ' filter, and every other view gets WHERE Create_date > 'start date'. The comparison
            ' is strictly greater, so rows stamped exactly at midnight of the start date are left
            ' out. A view without a Create_date column fails at the query and is reported by the
            ' first branch of the Catch.
            If radDateRange.Checked Then
                Select Case True
                    Case tableName.ToUpper.StartsWith("ACT_")
                    Case tableName.ToUpper.StartsWith("SYNC_")
                    Case tableName.ToUpper.StartsWith("COMPANY_")
                    Case tableName.ToUpper.StartsWith("CONTACT_")
                    Case tableName.ToUpper.StartsWith("GROUP_")
                    Case tableName.ToUpper.StartsWith("OPPORTUNITY_")
                    Case tableName.ToUpper = "SECONDARY_CONTACT"
                    Case tableName.ToUpper = "SOCIALMEDIA"

                    Case tableName.ToUpper = "LOGON_HISTORY"
                    Case tableName.ToUpper = "TEAM_USER"
                    Case Else
                        strSelect = strSelect & " WHERE Create_date > '" & dtstartDate.Value.ToString("yyyy/MM/dd") & "'"
                End Select
            End If

            ' The second progress bar shows work inside the current view.
            oProgressBar.lbl2.Text = "Running select on :  " & tableName
            oProgressBar.ProgressBar2.PerformStep()
            oProgressBar.ProgressBar2.Invalidate()
            Application.DoEvents()

            Dim newdt As New DataTable
            newdt = Data.GetDataTable(CurrentConnectionString, strSelect, tableName)

            ' For CONTACT with roll-up on, an empty text column is added now. ExportToCSV detects
            ' it by name and fills it, and for XML RollUpNotes fills it below. The column has to
            ' exist before either of them runs.
            If chkRollUpNotes.Checked And tableName.ToUpper = "Contact".ToUpper Then
                ' we need to convert newdt first, by add another column at form, because dt.Write cannot be modified
                Dim newColumn As New DataColumn("ContactNotesRollupColumn")
                newdt.Columns.Add(newColumn)
                ' now export dt
            End If

            ' ASCII conversion finds the view's MEMO columns in ACT_COLUMNS. For each exported row
            ' it re-reads the full row by its key, turns RTF or HTML text into plain text, and
            ' writes the result back into newdt. Failures here are logged and counted, and the
            ' view is still exported with whatever was converted so far.
            If ConvertToASCII Then ' we need to convert newdt first, by add another column at form, because dt.Write cannot be modified
                SaveTextToFile("  Converting RTF or HTML to ASCII " & tableName & " " & Now.ToString, txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("-------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)

                Try ' Lets populate a mem field for us to use when converting fields.

                    Dim lstCoulmnsToConvert As New ArrayList

                    Dim dtSQL As New DataTable("ACT_COLUMNS")
                    Dim strSQL As String = String.Empty

                    ' Single quotes in the view name are doubled so that the name stays inside the
                    ' SQL string literal.
                    strSQL = "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, PROVIDER_VIEWNAME" & _
                   " FROM      ACT_COLUMNS" & _
                   " WHERE     (PROVIDER_VIEWNAME = '" & tableName.ToUpper.Replace("'", "''") & "')" & _
                   " ORDER BY DISPLAYNAME "

                    dtSQL = Data.GetDataTable(CurrentConnectionString, strSQL, "ACT_COLUMNS")
                    Dim EmergencyExit As Boolean = False

                    ' No metadata rows means no columns are known. The exception is caught by this
                    ' block's Catch, which counts an error and skips the conversion, and the data
                    ' is still written.
                    If dtSQL.Rows.Count = 0 Then
                        Throw New Exception(tableName & " table does not exist or has no fields.")
                    End If

                    For Each R As DataRow In dtSQL.Rows
                        '------------------------------------------------------------
                        Dim bIsAuthorized As Boolean = True
                        If R("ACTDATATYPE").ToString.ToUpper = "KEYID" Then
                            If R("DISPLAYNAME").ToString.ToUpper <> R("FUNCTIONCOLUMN").ToString.ToUpper Then
                                '--- Only export keys.
                                '--- This will allow for migration functionality without making the 
                                '--- data useless.

                                bIsAuthorized = False
                            End If
                        End If
                        ' The library's answer for this view and column decides whether the column
                        ' is considered. Only authorized MEMO columns are collected, by their
                        ' upper-cased display name.
                        bIsAuthorized = Data.AddFieldinSQLSelect(tableName.ToUpper, R("FUNCTIONCOLUMN").ToString)
                        If bIsAuthorized = True Then
                            '--- If so...
                            '--- Next check for RTF fields...
                            If R("ACTDATATYPE").ToString.ToUpper = "MEMO" And ConvertToASCII = True Then
                                lstCoulmnsToConvert.Add(R("DISPLAYNAME").ToString.ToUpper)
                            End If
                            '--- If so...
                            '--- add field to 'rtf fields to convert' collection.
                        End If
                        '--- Go get next field in table.
                        '------------------------------------------------------------
                    Next

                    ' Lets start converting the data in the DT.
                    If lstCoulmnsToConvert.Count > 0 Then ' Lets convert this rtf/html to txt and put it in the dt column

                        ' The second bar is reset to count rows for the conversion pass.
                        oProgressBar.lbl2.Text = "Converting to ASCII  " & tableName
                        oProgressBar.ProgressBar2.Value = 0
                        oProgressBar.ProgressBar2.Maximum = newdt.Rows.Count
                        oProgressBar.Refresh()
                        Application.DoEvents()

                        ' A separate RichTextBox is used for ConvertRTFtoTXT here, apart from the
                        ' shared rtfText that the CSV writer uses.
                        Dim rtf As New RichTextBox
                        Dim dtfield As New DataTable
                        Dim strData As String = String.Empty
                        Dim rowCount As Integer = 1

                        ' R is typed As Object, so R.item is resolved at run time; this works
                        ' because Option Strict is not turned on in this file.
                        For Each R As Object In newdt.Rows
                            Try


                                oProgressBar.lbl2.Text = "Converting " & tableName & "s to ASCII : " & rowCount.ToString & " of " & newdt.Rows.Count.ToString
                                oProgressBar.ProgressBar2.PerformStep()
                                oProgressBar.ProgressBar2.Invalidate()
                                System.GC.Collect()
                                Application.DoEvents()

                                ' Load temp datatable with the data requested.
                                strSelect = "SELECT * FROM [" & tableName & "] where [" & tableName & "].[" & tableName & "ID] = '" & R.item(tableName & "ID").ToString.Replace("'", "''") & "'"
                                dtfield = Data.GetDataTable(CurrentConnectionString, strSelect, tableName)

                                For Each columnInvolved As String In lstCoulmnsToConvert
                                    ' A null memo is skipped, so the value already in newdt stays.
                                    If Not dtfield.Rows(0).Item(columnInvolved) Is DBNull.Value Then
                                        strData = CStr(dtfield.Rows(0).Item(columnInvolved))
                                        ' The kind of text is chosen by its exact, case-sensitive
                                        ' prefix: "{\rtf" goes to the RTF converter, "<!DOCTYPE
                                        ' html" to the HTML converter, and anything else is
                                        ' written back unchanged.
                                        If strData.StartsWith("{\rtf") Then
                                            strData = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(strData, rtf)
                                        ElseIf strData.StartsWith("<!DOCTYPE html") Then
                                            strData = Gallanex.Common.Classes.RTF.ConvertHTMLtoTXT(strData)
                                        Else
                                            strData = strData
                                        End If
                                        ' Writes into newdt by display name. DataTable column
                                        ' lookup falls back to a case-insensitive match, so the
                                        ' upper-cased name still finds a column whose case
                                        ' differs.
                                        R.item(columnInvolved) = strData
                                    End If
                                Next columnInvolved
                                rowCount = rowCount + 1

                            Catch ex As Exception
                                ' Track the error and indicate that the conversion failed.
                                SaveTextToFile("Bad record in " & tableName & " table. ID=" & R.item(tableName & "ID").ToString, txtExportDirectory.Text & "\" & LogFileName)
                            End Try
                            ' See if we bailed early.
                            If oProgressBar.EscapeKeyPressed = True Then
                                If MessageBox.Show("Stop converting ?" & Chr(13) & Chr(13) & "This will truncate the exported field list.", "Exporter", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                    EmergencyExit = True
                                    Exit For
                                Else
                                    oProgressBar.EscapeKeyPressed = False
                                End If
                            End If
                        Next ' rtf item.

                    End If 'We have rtf items to conver.

                Catch ex As Exception
                    ' Any failure in the conversion setup counts as an error. Execution then
                    ' continues to the row count and the file write.
                    ErrorCount = ErrorCount + 1
                    SaveTextToFile("Converting " & tableName & " to ASCII failed: " & ex.Message, txtExportDirectory.Text & "\" & LogFileName)
                End Try
            End If 'Convert to ASCII.

            ' The row count is logged in test mode as well. In demo mode it is at most 50.
            SaveTextToFile(newdt.Rows.Count.ToString("N0") & " " & tableName & " records.", txtExportDirectory.Text & "\" & LogFileName)

            ' Test mode ends here, after all queries and conversions, without writing data files.
            If Not testmode Then ' Write files

                ' CSV output goes through ExportToCSV, which fills the notes column itself. XML
                ' output fills it first through RollUpNotes.
                If radCSV.Checked Then
                    ExportToCSV(newdt, txtExportDirectory.Text & "\" & tableName & ".csv")
                Else
                    If chkRollUpNotes.Checked And tableName.ToUpper = "Contact".ToUpper Then
                        newdt = RollUpNotes(newdt)
                    End If
                    ' WriteSchema puts the table schema inline before the rows, so the XML file
                    ' can be read back with its column types. Writing the hierarchy includes
                    ' related tables, and this table has none.
                    newdt.WriteXml(txtExportDirectory.Text & "\" & tableName & ".xml", System.Data.XmlWriteMode.WriteSchema, True)
                    SaveTextToFile("         saved to '" & txtExportDirectory.Text & "\" & tableName & ".xml'", txtExportDirectory.Text & "\" & LogFileName)
                    SaveTextToFile(" ", txtExportDirectory.Text & "\" & LogFileName)
                End If

            End If 'Write files.

        Catch ex As Exception

            ' The missing Create_date case is recognised by its exact error text. Both branches
            ' log the SELECT and the exception and count one error, and they differ only in the
            ' message shown to the user.
            If ex.Message = "Invalid column name 'Create_date'." Then
                ErrorCount = ErrorCount + 1
                SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("ExportTable (" & strSelect & ")", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("Error   : " & ex.Message, txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("Source  : " & ex.Source, txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("stack   : " & ex.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
                MessageBox.Show("Create Date not found in the table = " & tableName & ". Please use the ALL options to export data from this table." & Chr(13) & Chr(13) & "Please try again turning on the 'Convert RTF and HTML to ASCII' option.", "Export", MessageBoxButtons.OK)

            Else
                ErrorCount = ErrorCount + 1
                SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("ExportTable (" & strSelect & ")", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("Error   : " & ex.Message, txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("Source  : " & ex.Source, txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("stack   : " & ex.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
                MessageBox.Show("The data value could not be converted/exported.  Table = " & tableName & ". This is usually due to a bad or corrupt memo/note field (RTF or HTML)." & Chr(13) & Chr(13) & "Please try again turning on the 'Convert RTF and HTML to ASCII' option.", "Export", MessageBoxButtons.OK)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Writes a DataTable as CSV. The header row holds the column names without quotes. Each
    ''' non-null value is wrapped in double quotes, and quotes inside it become apostrophes, so He
    ''' said "hi" is written as "He said 'hi'". Values starting with {\rtf1 are written as their
    ''' plain text. A null writes nothing between the commas. A value that fails is saved to a side
    ''' file and replaced by a pointer to it.
    ''' </summary>
    Private Sub ExportToCSV(ByVal dt As DataTable, ByVal strFileNameAndPath As String)
        Dim stmWriter As StreamWriter = Nothing
        Try
            ' Call the OpenTextFile method on the StreamWriter to
            ' append a values to the file.

            ' http://msdn.microsoft.com/fr-fr/library/bb386884.aspx

            stmWriter = New StreamWriter(strFileNameAndPath, False, New System.Text.UTF8Encoding(False), 1000000)

            Dim iColCount As Integer = dt.Columns.Count

            ' Write out colum names
            For i = 0 To iColCount - 1
                stmWriter.Write(dt.Columns(i))
                If i < iColCount - 1 Then
                    stmWriter.Write(",")
                End If
            Next
            stmWriter.Write(stmWriter.NewLine)
            Dim NoteTable As New DataTable
            ' When the notes column exists, every contact note is loaded once with a single join
            ' query, and each row then filters that table in memory by ContactID.
            If dt.Columns.Contains("ContactNotesRollupColumn") Then
                NoteTable = Data.GetDataTable(CurrentConnectionString, "SELECT * FROM NOTE INNER JOIN CONTACT_NOTE ON NOTE.NOTEID = CONTACT_NOTE.NOTEID", "Note")
            End If
            Dim rowCount As Integer = 0
            For Each oDataRow As DataRow In dt.Rows

                If dt.Columns.Contains("ContactNotesRollupColumn") Then
                    Dim noteTxt As String = ""
                    ' Each note becomes "NOTE_DATE - text", and the notes are joined with " | ",
                    ' so two notes give "date1 - first | date2 - second". If RTF parsing fails,
                    ' the raw note text is used instead.
                    For Each drNote As DataRow In NoteTable.Select("ContactID = '" & oDataRow("ContactID").ToString.Replace("'", "''") & "'")
                        Try
                            rtfText.Rtf = removeRtfObjects(drNote("Note").ToString)
                            noteTxt = noteTxt & IIf(noteTxt = "", "", " | ") & drNote("NOTE_DATE") & " - " & rtfText.Text.ToString
                        Catch ex1 As Exception
                            noteTxt = noteTxt & IIf(noteTxt = "", "", " | ") & drNote("NOTE_DATE") & " - " & drNote("Note").ToString
                        End Try
                    Next
                    oDataRow("ContactNotesRollupColumn") = noteTxt
                End If

                rowCount = rowCount + 1

                For intColumnCount As Integer = 0 To iColCount - 1 ' datacolumn in 

                    Try

                        ' Nulls write no characters, but the Finally block still adds the
                        ' separator, so the columns stay aligned.
                        If Not Convert.IsDBNull(oDataRow(intColumnCount)) Then

                            If oDataRow(intColumnCount).ToString.StartsWith("{\rtf1") Then
                                If chkRemovePicts.Checked Then
                                    ' With the remove pictures option ticked, picture and object
                                    ' groups are stripped before loading, leaving only the text
                                    ' for RichTextBox to extract.
                                    rtfText.Rtf = removeRtfObjects(oDataRow(intColumnCount).ToString)
                                Else
                                    rtfText.Rtf = oDataRow(intColumnCount).ToString
                                End If
                                stmWriter.Write(Chr(34) & rtfText.Text.ToString.Replace(Chr(34), "'") & Chr(34))
                            Else
                                stmWriter.Write(Chr(34) & oDataRow(intColumnCount).ToString.Replace(Chr(34), "'") & Chr(34))
                            End If
                        End If

                    Catch exfld As Exception
                        ' Path.GetTempFileName creates an empty file in the temp folder; only its
                        ' name is reused here, for a .txt file.
                        Dim newFileName As String = Computer.JustFileNameNoExt(Path.GetTempFileName) & ".txt"
                        stmWriter.Write(Chr(34) & "See file " & newFileName & Chr(34))
                        ' Side files go to a folder named after the CSV file next to it, so
                        ' C:\Out\CONTACT.csv keeps them in C:\Out\CONTACT.
                        Dim NewPath As String = Computer.JustPath(strFileNameAndPath) & "\" & Computer.JustFileNameNoExt(strFileNameAndPath)

                        If Not Directory.Exists(NewPath) Then
                            Directory.CreateDirectory(NewPath)
                        End If

                        SaveTextToFile("Fragment created  : " & NewPath & "\" & newFileName & ", reason: " & exfld.Message, txtExportDirectory.Text & "\" & LogFileName)

                        ' Save the large fragment
                        Try
                            ' Opens in append mode and writes the raw value as it is, since the
                            ' value could not be converted for the CSV. If this fails too, the
                            ' original field error is logged.
                            Dim sw As New StreamWriter(NewPath & "\" & newFileName, True)
                            sw.WriteLine(oDataRow(intColumnCount).ToString)
                            sw.Close()
                        Catch ex As Exception
                            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("ExportToCSV", txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("Error   : " & exfld.Message, txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("Source  : " & exfld.Source, txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("stack   : " & exfld.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
                        End Try

                    Finally

                        ' In Finally so that a comma follows every column except the last, whether
                        ' the field was written, null or sent to a side file.
                        If intColumnCount < iColCount - 1 Then
                            stmWriter.Write(",")
                        End If

                    End Try
                Next
                stmWriter.Write(stmWriter.NewLine)
            Next

            stmWriter.Close()
            SaveTextToFile("         saved to '" & strFileNameAndPath & "'", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile(" ", txtExportDirectory.Text & "\" & LogFileName)

        Catch ex As Exception

            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("ExportToCSV", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Error   : " & ex.Message, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Source  : " & ex.Source, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("stack   : " & ex.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
            If stmWriter IsNot Nothing Then
                stmWriter.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills ContactNotesRollupColumn for the XML export. It runs one query per contact, newest
    ''' CREATE_DATE first, and builds the same "date - text | ..." string that ExportToCSV makes.
    ''' The table passed in is changed and returned; it is the same object. A failure logs and
    ''' counts an error, and rows already filled keep their text.
    ''' </summary>
    Private Function RollUpNotes(ByVal dt As DataTable) As DataTable

        Try


            For Each R As DataRow In dt.Rows
                ' get notes
                Dim NoteTable As DataTable = Data.GetDataTable(CurrentConnectionString, "SELECT * FROM NOTE INNER JOIN CONTACT_NOTE ON NOTE.NOTEID = CONTACT_NOTE.NOTEID WHERE CONTACT_NOTE.CONTACTID = '" & R("ContactID").ToString.Replace("'", "''") & "' ORDER BY NOTE.[CREATE_DATE] DESC", "Note")
                Dim noteTxt As String = ""
                Dim notecount As Integer = 0
                For Each Rnote As DataRow In NoteTable.Rows
                    Try
                        Try
                            rtfText.Rtf = removeRtfObjects(Rnote("Note").ToString)
                            noteTxt = noteTxt & IIf(noteTxt = "", "", " | ") & Rnote("NOTE_DATE") & " - " & rtfText.Text.ToString
                        Catch ex1 As Exception
                            noteTxt = noteTxt & IIf(noteTxt = "", "", " | ") & Rnote("NOTE_DATE") & " - " & Rnote("Note").ToString
                        End Try
                    Catch exNote As Exception
                        ErrorCount = ErrorCount + 1
                        SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                        SaveTextToFile("Error   : " & exNote.Message, txtExportDirectory.Text & "\" & LogFileName)
                        SaveTextToFile("Source  : " & exNote.Source, txtExportDirectory.Text & "\" & LogFileName)
                        SaveTextToFile("stack   : " & exNote.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
                        SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                        SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
                    End Try
                    notecount = notecount + 1
                Next
                R("ContactNotesRollupColumn") = noteTxt
            Next R
        Catch ex As Exception
            ErrorCount = ErrorCount + 1
            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Error   : " & ex.Message, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Source  : " & ex.Source, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("stack   : " & ex.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Removes every RTF group that starts with {\pict or {\object. After each regex match, braces
    ''' are counted from the character after "{\", starting at 1. When the count returns to 0, the
    ''' whole group, including its closing brace, is removed, and the search starts again. For
    ''' "a{\pict{\x}b}c" the count goes 2, 1, 0 and the result is "ac". A group that never closes
    ''' cuts the string off at the match.
    ''' </summary>
    Private Function removeRtfObjects(ByVal rtf As String) As String
        Dim removePictsAndObjects As String = "\{\\pict|\{\\object"

        Dim m As Match = Regex.Match(rtf, removePictsAndObjects)
        While m.Success
            Dim braceCount As Integer = 1
            Dim removed As Boolean = False
            ' Scanning starts at m.Index + 2, just past the opening "{\", so the opening brace is
            ' counted only once, through the initial count of 1.
            For i As Integer = m.Index + 2 To rtf.Length - 1
                If rtf(i) = "{"c Then
                    braceCount = braceCount + 1
                ElseIf rtf(i) = "}"c Then
                    braceCount = braceCount - 1
                End If

                If braceCount = 0 Then
                    rtf = rtf.Remove(m.Index, i - m.Index + 1)
                    removed = True
                    Exit For
                End If
            Next i
            If Not removed Then
                rtf = rtf.Remove(m.Index)
            End If
            ' Matching again on the shortened string finds the next group, including one that was
            ' nested inside or after the removed text.
            m = Regex.Match(rtf, removePictsAndObjects)
        End While

        Return rtf
    End Function

    Private Sub xxxExportToCSV(ByVal dt As DataTable, ByVal strFileNameAndPath As String)
        Try
            ' Call the OpenTextFile method on the StreamWriter to
            ' append a values to the file.
            Dim stmWriter As New StreamWriter(strFileNameAndPath, False)

            Dim iColCount As Integer = dt.Columns.Count

            ' Write out colum names
            For i = 0 To iColCount - 1
                stmWriter.Write(dt.Columns(i))
                If i < iColCount - 1 Then
                    stmWriter.Write(",")
                End If
            Next
            stmWriter.Write(stmWriter.NewLine)

            For Each oDataRow As DataRow In dt.Rows
                For intColumnCount As Integer = 0 To iColCount - 1 ' datacolumn in 

                    Try

                        If Not Convert.IsDBNull(oDataRow(intColumnCount)) Then
                            Dim rtf As Boolean = False
                            If oDataRow(intColumnCount).ToString.StartsWith("{\rtf1") Then
                                If rtfText.Text.Contains(Chr(34)) Then
                                    Dim sTemp As String = ""
                                End If

                                rtfText.Rtf = String.Empty
                                rtfText.Rtf = oDataRow(intColumnCount).ToString
                                stmWriter.Write(Chr(34) & rtfText.Text.ToString.Replace(Chr(34), "'") & Chr(34))
                            Else
                                stmWriter.Write(Chr(34) & oDataRow(intColumnCount).ToString.Replace(Chr(34), "'") & Chr(34))
                            End If
                        End If

                    Catch exfld As Exception
                        Dim newFileName As String = Computer.JustFileNameNoExt(Path.GetTempFileName) & ".txt"
                        stmWriter.Write(Chr(34) & "See file " & newFileName & Chr(34))
                        Dim NewPath As String = Computer.JustPath(strFileNameAndPath) & "\" & Computer.JustFileNameNoExt(strFileNameAndPath)

                        If Not Directory.Exists(NewPath) Then
                            Directory.CreateDirectory(NewPath)
                        End If

                        SaveTextToFile("Fragment created  : " & NewPath & "\" & newFileName & ", reason: " & exfld.Message, txtExportDirectory.Text & "\" & LogFileName)

                        ' Save the large fragment
                        Try
                            Dim sw As New StreamWriter(NewPath & "\" & newFileName, True)
                            sw.WriteLine(oDataRow(intColumnCount).ToString)
                            sw.Close()
                        Catch ex As Exception
                            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("ExportToCSV", txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("Error   : " & exfld.Message, txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("Source  : " & exfld.Source, txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("stack   : " & exfld.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
                            SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
                        End Try

                    Finally
                        If intColumnCount < iColCount - 1 Then
                            stmWriter.Write(",")
                        End If
                    End Try
                Next
                stmWriter.Write(stmWriter.NewLine)
            Next

            stmWriter.Close()
            SaveTextToFile("         saved to '" & strFileNameAndPath & "'", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile(" ", txtExportDirectory.Text & "\" & LogFileName)

        Catch ex As Exception

            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("ExportToCSV", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Error   : " & ex.Message, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("Source  : " & ex.Source, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("stack   : " & ex.StackTrace, txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("-------------------------------------------------------------", txtExportDirectory.Text & "\" & LogFileName)
            SaveTextToFile("", txtExportDirectory.Text & "\" & LogFileName)
        End Try

    End Sub

    ''' <summary>
    ''' Appends one line to the file, creating it when missing, then closes it. It is Shared, so it
    ''' needs no form instance. A failure is rethrown, so the caller's own Catch handles it, and any
    ''' file error inside an error handler rises to the next handler up.
    ''' </summary>
    Public Shared Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String) As Boolean
        Dim bAns As Boolean = False
        Dim objReader As StreamWriter
        Try
            objReader = New StreamWriter(FullPath, True)
            objReader.WriteLine(strData)
            objReader.Close()
            bAns = True
        Catch Ex As Exception
            Throw Ex
        End Try
        Return bAns
    End Function

#Region "UI Control"

    ''' <summary>
    ''' Puts the window back into the signed-out state: the list and folder are emptied and the
    ''' controls that need a connection are disabled. RefreshUI is called last so that the buttons
    ''' depending on ticked views follow the now empty list.
    ''' </summary>
    Private Sub CloseUI()
        ' Reset UI

        lstParentTable.Items.Clear()
        lstParentTable.Enabled = False
        ToolStripStatusLabel1.Text = String.Empty
        ToolStripBtnClose.Enabled = False
        ToolStripBtnTest.Enabled = False
        btnSelectAll.Enabled = False
        btnSelectNone.Enabled = False
        chkSystemTables.Enabled = False
        lstParentTable.Enabled = False
        btnExportNow.Enabled = False
        pnlDateRange.Enabled = False
        chkRemovePicts.Enabled = False
        btnExportNow.Enabled = False
        btnFinished.Visible = False
        txtExportDirectory.Text = String.Empty

        RefreshUI()
    End Sub

    ''' <summary>
    ''' Sets button states from the current ticks and folder. Choosing a folder and a file type
    ''' needs at least one ticked view, and Export Now and the date range also need a folder. The
    ''' Catch shows any error rather than letting an event handler throw.
    ''' </summary>
    Public Sub RefreshUI()
        Try
            Dim TableChecked As Boolean = False
            ' CheckedItems counts ticked entries only; indeterminate entries are not counted here.
            If lstParentTable.CheckedItems.Count > 0 Then
                btnExportTo.Enabled = True
                pnlFileType.Enabled = True

            Else
                btnExportTo.Enabled = False
                pnlFileType.Enabled = False
            End If

            ' Counts ticked views again for the folder-and-views check below.
            Dim tableCount As Integer = 0
            For i = 0 To lstParentTable.Items.Count - 1
                Dim state As CheckState = lstParentTable.GetItemCheckState(i)
                If state = CheckState.Checked Then
                    tableCount = tableCount + 1
                End If
            Next i

            If txtExportDirectory.Text <> String.Empty And tableCount > 0 Then
                btnExportNow.Enabled = True
                pnlDateRange.Enabled = True
            Else
                btnExportNow.Enabled = False
                pnlDateRange.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region 'UI Control

    ''' <summary>
    ''' Ticks every listed view, then updates the buttons.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectAll.Click
        For i = 0 To lstParentTable.Items.Count - 1
            lstParentTable.SetItemChecked(i, True)
        Next i
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Clears every tick, which disables the export buttons through RefreshUI.
    ''' </summary>
    Private Sub btnSelectNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectNone.Click
        For i = 0 To lstParentTable.Items.Count - 1
            lstParentTable.SetItemChecked(i, False)
        Next i
        RefreshUI()
    End Sub

    ''' <summary>
    ''' DoEvents handles pending window messages before RefreshUI reads the tick states, so the
    ''' buttons match the list after a click.
    ''' </summary>
    Private Sub lstParentTable_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstParentTable.MouseUp
        Application.DoEvents()
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Same as MouseUp, for ticking with the space bar.
    ''' </summary>
    Private Sub lstParentTable_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstParentTable.KeyUp
        Application.DoEvents()
        RefreshUI()
    End Sub


    Private Sub btnOpenPadFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenPadFile.Click
        OpenPadFile()
    End Sub

    ''' <summary>
    ''' Sets the export folder only when a folder is chosen. The buttons are refreshed in either
    ''' case.
    ''' </summary>
    Private Sub btnExportTo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportTo.Click
        Dim oFolder As New FolderBrowserDialog
        If oFolder.ShowDialog = DialogResult.OK Then
            txtExportDirectory.Text = oFolder.SelectedPath
        End If
        RefreshUI()
    End Sub

    ''' <summary>
    ''' A real export; the offer to open the folder appears only when no errors were counted.
    ''' </summary>
    Private Sub btnExportNow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportNow.Click
        If ExportNow(False) Then
            AskToOpenFolder("Export completed.                       " & Chr(13) & Chr(13) & "View the exported file(s) now?")
        End If
    End Sub

    Private Sub btnFinished_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFinished.Click
        AskToOpenFolder("View the exported file(s) now?")
    End Sub

    ''' <summary>
    ''' Opens the export folder in the shell when the user answers Yes. Passing a folder path to
    ''' Process.Start opens it as a folder window.
    ''' </summary>
    Private Sub AskToOpenFolder(ByVal msg As String)
        If MessageBox.Show(msg, "Export", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            System.Diagnostics.Process.Start(txtExportDirectory.Text & "\")
        End If
    End Sub


    ''' <summary>
    ''' Shows the about box as a modal dialog.
    ''' </summary>
    Private Sub ToolStripBtnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripBtnHelp.Click
        Dim frmAbout As New frmAboutBox
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the store page in the default browser, waits two seconds, then explains that the
    ''' serial number is entered after a restart.
    ''' </summary>
    Private Sub ToolStripBtnBuyNow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripBtnBuyNow.Click
        System.Diagnostics.Process.Start("http://store.example/item.aspx?sku=DCIMEXP&Action=Add")
        Thread.Sleep(2000)
        MessageBox.Show("After you receive your serial number via email, restart and enter your new serial number to activate.", "Exporter", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub radXML_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radXML.CheckedChanged
        ' The remove pictures option only affects CSV output, so it is visible only while CSV is
        ' selected. Both radio handlers set it the same way because either one changing flips the
        ' other.
        chkRemovePicts.Visible = radCSV.Checked
    End Sub

    Private Sub radCSV_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radCSV.CheckedChanged
        chkRemovePicts.Visible = radCSV.Checked
    End Sub

    Private Sub chkConvertToASCII_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkConvertToASCII.CheckedChanged
    End Sub

End Class
