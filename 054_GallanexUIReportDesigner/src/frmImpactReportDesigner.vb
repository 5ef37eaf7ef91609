' Hosts the ribbon window of a report designer that lists report layout files in a grid and lets
' the user create, duplicate, delete and run them against a database connection. The constructor
' shows a splash screen, registers skins and loads preferences before the form appears. The Load
' handler then decides the session type and registration data folder, works out the product mode
' from a local licence file or the registration service, reads the command-line arguments and may
' start a login. The report commands share the current connection string, database, reports folder
' and security role held on the form, and each closes an open layout file before changing it on
' disk.
Imports Janus.Windows.GridEX
Imports System.Data.SqlClient
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.Data
Imports Gallanex.Common.Reporting.Gallanex.ReportDesigner
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression

Partial Public Class frmImpactReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Gallanex UI - Global Declarations"

    Private WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private WithEvents Bar2 As DevExpress.XtraBars.Bar
    Private WithEvents RibbonPageGroup10 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private WithEvents bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents mnu_NewReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents mnu_NewDashboard As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_runReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    Friend WithEvents mnu_About As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_DownloadReports As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemBUYNOW As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageBUYNOW As DevExpress.XtraBars.Ribbon.RibbonPageGroup


#End Region

    Private dtACT_COLUMNS As New DataTable("ACT_COLUMNS")

    Private ReadOnly Property IsLoggedOn As Boolean
        Get
            ' True whenever a connection string has been set; in VB a Nothing string also compares
            ' equal to String.Empty, so an unset connection counts as logged off.
            Return CBool(IIf(CurrentConnectionString = String.Empty, False, True))
        End Get
    End Property

    Public Sub New()
        ' The splash is shown and DoEvents lets it paint before InitializeComponent runs, so it
        ' stays visible while the designer controls are built.
        Me.frmsplash.Show()
        Application.DoEvents()
        Me.InitializeComponent()

        Try
            ' A skin registration failure is only logged, so the form still opens with its default
            ' look.
            DevExpress.UserSkins.OfficeSkins.Register()
            DevExpress.UserSkins.BonusSkins.Register()
            SkinManager.EnableFormSkins()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "New:SkinManager")
        End Try

        Try
            ' Preferences must load before the skin gallery helper is built, because the helper is
            ' handed PreferencesStandAlone.
            LoadPreferences()
            skinGalleryHelper = New Ribbon.SkinGalleryHelper(ribbonGallerySkins, PreferencesStandAlone)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "New:LoadPreferences")
        End Try

        Try
            ' Any failure while hiding the splash is swallowed so it cannot stop construction.
            Me.frmsplash.Hide()
        Catch ex As Exception
            Dim SomeText As String = ""
        End Try
    End Sub


    ''' <summary>
    ''' Registration and login run here rather than in the constructor, so every control and
    ''' preference already exists when the BUY NOW group and login are touched.
    ''' </summary>
    Private Sub ReportDesigner_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim productSKU As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductSKU(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ReportDesigner)
            Dim ProductName As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ReportDesigner)
            Dim LicxFileName As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductRegistrationFile(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ReportDesigner)
            Dim ProductDescription As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductDescription(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ReportDesigner)
            Dim ProductWebAboutPage As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductWebAboutPage(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ReportDesigner)
            Try
                'Create WebService registration object and Check Registration
                Dim DataPath As String = Gallanex.Common.WebService.Registration.GetRegistrationDataPath(My.Application.Info.AssemblyName)
                Dim TrialMarkerNameAndPath As String = Me.GetRegTrialMarkerNameAndPath()

                Try

                    ' The session type chooses which folder becomes DataPath, and DataPath must be
                    ' settled before the registration object is built below.
                    If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then

                        ' Only the first three letters of SessionName decide the case; a name
                        ' shorter than three characters makes Substring throw, and the Catch below
                        ' then picks TSRDP on a server OS or Console elsewhere.
                        Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)

                            Case "ICA"

                                Me.SessionType = GallanexEnumorators.SessionType.TSICA

                            Case "RDP"

                                Try
                                    If OSInfo.GetIsOSServer() Then
                                        Me.SessionType = GallanexEnumorators.SessionType.TSRDP

                                        DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\" & "\" & My.Application.Info.AssemblyName & "\"
                                    Else
                                        Me.SessionType = GallanexEnumorators.SessionType.Console
                                        DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\" & "\" & My.Application.Info.AssemblyName & "\"

                                    End If
                                Catch ex As Exception
                                    ' If the OS check fails, an RDP session is treated as a
                                    ' terminal server session and DataPath is left unchanged.
                                    Me.SessionType = GallanexEnumorators.SessionType.TSRDP
                                End Try

                            Case "CON"

                                Me.SessionType = GallanexEnumorators.SessionType.Console
                                DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\" & "\" & My.Application.Info.AssemblyName & "\"

                            Case Else

                                Me.SessionType = GallanexEnumorators.SessionType.Console

                        End Select

                    Else

                        Me.SessionType = GallanexEnumorators.SessionType.Console

                    End If

                Catch ex As Exception

                    If OSInfo.GetIsOSServer() Then
                        Me.SessionType = GallanexEnumorators.SessionType.TSRDP
                    Else
                        Me.SessionType = GallanexEnumorators.SessionType.Console
                    End If
                    Gallanex.Common.Utilities.LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                End Try
                ' Any non-console session (TSICA or TSRDP) ends with the per-user ApplicationData
                ' folder, replacing the common application data path set in the RDP branch.
                If Not Me.SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.Console Then

                    DataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Gallanex Impact V4\" & "\" & My.Application.Info.AssemblyName & "\"
                End If

                Try
                    ' The registration object receives the final DataPath and trial marker path,
                    ' so both must be decided before this line.
                    Dim webRegistration As New Gallanex.Common.WebService.Registration(Nothing, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), GallanexEnumorators.PluginMode.ReportDesigner, productSKU, FileVersionInfo.GetVersionInfo(Application.ExecutablePath).ProductVersion, ProductName, My.Application.Info.AssemblyName, LicxFileName, ProductDescription, ProductWebAboutPage, False, False, DataPath, TrialMarkerNameAndPath)

                    'If licx file exist then product has been upgraded to full version by user
                    'So ProductMode should not be set for Tracial.
                    Dim NewFileAndPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\\" & productSKU & ".licx"

                    ' The licence file in the plugin folder under the startup path is decrypted
                    ' and compared with a fixed expected string; only an exact match sets
                    ' Normal_Upgraded, and any other content leaves the mode to the registration
                    ' service.
                    If File.Exists(NewFileAndPath) = True Then
                        Dim FileContents As String = Gallanex.Common.Utilities.Security.Decrypt(Gallanex.Common.Utilities.Computer.GetTextFromFile(NewFileAndPath))
                        If FileContents = "<UPGRADE_KEY_PLACEHOLDER>" Then
                            Me.ProductMode = GallanexEnumorators.ProductMode.Normal_Upgraded
                        End If
                    End If

                    If Not Me.ProductMode = GallanexEnumorators.ProductMode.Normal_Upgraded Then
                        ' The registration service is asked for the mode only when the local
                        ' licence file did not already upgrade the product.
                        Me.ProductMode = webRegistration.GetRegistrationMode(Nothing, True)
                    End If

                    ' A registration result with the numeric value -2 is treated the same as
                    ' Trial.
                    If CInt(Me.ProductMode) = -2 Then
                        Me.ProductMode = GallanexEnumorators.ProductMode.Trial
                    End If

                    If Not Me.ProductMode = GallanexEnumorators.ProductMode.Normal_Upgraded Then
                        ' The BUY NOW ribbon group is shown for every mode except Normal_Upgraded;
                        ' an exception before this line leaves it as designed.
                        Me.RibbonPageBUYNOW.Visible = True
                    End If

                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_AfterLogon:Register")
                End Try

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
            End Try

            ' The arguments its callers start it with (a report or autorun file and a connection).
            ReadArguments(My.Application.CommandLineArgs)

            ' VB gives And higher precedence than Or, so this reads as Normal_Upgraded, or Trial
            ' while not logged on; an upgraded product attempts login even if the arguments
            ' already supplied a connection.
            If Me.ProductMode = GallanexEnumorators.ProductMode.Normal_Upgraded Or (Me.ProductMode = GallanexEnumorators.ProductMode.Trial) And Me.IsLoggedOn = False Then

                Dim padFile As String = PreferencesStandAlone.GetValue("LastPadFile")
                Dim UserName As String = String.Empty

                ' When the stored pad file path is missing or does not exist, the last database
                ' file and user are read from registry values under the current user hive, with an
                ' empty default; otherwise UserName stays empty.
                If Not System.IO.File.Exists(padFile) Then
                    padFile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", "")
                    UserName = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", "")
                End If
                ACTLogin(padFile, UserName)

            End If


        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "ReportDesigner_Shown")
        End Try
    End Sub

    ''' <summary>
    ''' The grid layout is saved to GridEx.Layout in the preferences data folder, but only when the
    ''' grid has a data source, so an empty grid never overwrites a saved layout.
    ''' </summary>
    Private Sub me_FormClosing()

        Try
            If Not GridExReports.DataSource Is Nothing Then
                GridExSaveLayouts(PreferencesStandAlone.AppDataFolder & "\GridEx.Layout", GridExReports)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FormClosing")
        End Try


    End Sub

    ''' <summary>
    ''' Removes the report selected in the grid after checking the user's role and asking for
    ''' confirmation.
    ''' </summary>
    Private Sub DeleteReport()
        Try

            Dim ReportPath As String = GridExReports.GetRow.DataRow("Location")

            Dim rp As New XtraReportACT
            ' The layout is loaded only to read its security role; a role with a higher enum value
            ' than the current user's blocks the delete.
            rp.LoadLayout(ReportPath)
            rp.ReportPath = ReportPath
            rp.CurrentDatabase = Me.CurrentDatabase

            Dim ReportRole As Data.SecurityRoles = rp.SecurityRole

            If ReportRole > CurrentSecurityRole Then
                MessageBox.Show("You can not delete this report." & vbCr & vbCr & "You need a higher security level.", Me.MessageBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                rp.Dispose()
                Return
            End If
            rp.Dispose()

            ' The confirmation defaults to the second button, so pressing Enter answers No.
            If MessageBox.Show("Are you sure you want to delete the report named: '" & GridExReports.GetRow.DataRow("Reportname").ToString.Trim & "'?", My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The report is closed in the designer before deletion, and the delete runs only
                ' if the file still exists; preferences are then loaded again.
                CloseRepxFile(ReportPath)
                If System.IO.File.Exists(ReportPath) Then
                    System.IO.File.Delete(ReportPath)
                    LoadPreferences()
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "DeleteReport")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected report to a new .repx file chosen by the user, with the same security
    ''' check as delete.
    ''' </summary>
    Private Sub DuplicateReport()
        Try

            Dim ReportPath As String = GridExReports.GetRow.DataRow("Location")

            Dim rp As New XtraReportACT
            rp.LoadLayout(ReportPath)
            rp.ReportPath = ReportPath

            rp.CurrentDatabase = Me.CurrentDatabase

            Dim ReportRole As Data.SecurityRoles = rp.SecurityRole

            If ReportRole > CurrentSecurityRole Then
                MessageBox.Show("You can not duplicate this report." & vbCr & vbCr & "You need a higher security level.", Me.MessageBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                rp.Dispose()
                Return
            End If

            Dim dialogSave As New SaveFileDialog
            dialogSave.Filter = "Impact Report (*.repx)|*.repx"
            dialogSave.InitialDirectory = Me.CurrentReportsFolder
            dialogSave.Title = My.Application.Info.ProductName


            If dialogSave.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                rp.ReportPath = dialogSave.FileName
                ' The copy's display name is the file name without extension, while Name is the
                ' full file name in upper case; for example C:\Reports\Sales Copy.repx gives
                ' "Sales Copy" and "SALES COPY.REPX".
                rp.DisplayName = System.IO.Path.GetFileNameWithoutExtension(dialogSave.FileName)
                rp.Name = System.IO.Path.GetFileName(dialogSave.FileName).ToUpper
                rp.SaveLayout(dialogSave.FileName, True)
                Me.RefreshReportsGrid(False)
            End If
            ' Cancelling the save dialog writes nothing; both the dialog and the loaded report are
            ' disposed either way.
            dialogSave.Dispose()
            rp.Dispose()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "DuplicateReports")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a table report from the table chosen in frmReportTable, saves it into the current
    ''' reports folder and opens it.
    ''' </summary>
    Private Sub ReportNew()
        Try

            Dim rp As New frmReportTable(Me.CurrentConnectionString, Me.CurrentReportsFolder)

            If (rp.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                Dim ReportNamePath As String = String.Empty
                Dim ReportSql As String = String.Empty


                ' The file path is the reports folder joined with the name returned by the dialog,
                ' with one backslash between them.
                ReportNamePath = Me.CurrentReportsFolder & "\" & rp.getReportName

                ' The query selects the field list returned for that table and wraps the table
                ' name in square brackets, for example SELECT <fields> FROM [Contacts] for a table
                ' named Contacts.
                ReportSql = "SELECT " & Gallanex.Common.Reporting.Data.getAllFieldsForTable(rp.TableName, CurrentConnectionString) & " FROM [" & rp.TableName & "]"

                ' Table reports are always created with the AllUsers security role. The current user
                ' is recorded as author.
                Gallanex.Common.Reporting.Report.CreateReport(CurrentConnectionString, Gallanex.Common.Reporting.ReportType.Table, rp.TableName, ReportSql, Me.CurrentDatabase, ReportNamePath, String.Empty, Me.CurrentUserName, Gallanex.Common.Reporting.Data.SecurityRoles.AllUsers, rp.TableName, True)
                ' Closing any open copy before refreshing and reopening makes the designer show
                ' the newly written file rather than a stale layout.
                CloseRepxFile(ReportNamePath)
                RefreshReportsGrid(False)
                If System.IO.File.Exists(ReportNamePath) = True Then
                    ' The file is opened only if CreateReport actually wrote it; the grid is
                    ' refreshed both before and after opening.
                    OpenRepxFile(ReportNamePath, True)
                End If

                RefreshReportsGrid(False)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ReportWizard:CreateReport")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the report wizard and passes each of its choices to CreateReport, then opens the
    ''' result.
    ''' </summary>
    Private Sub ReportWizard()
        Try
            Dim WizardForm As New frmWizard("Contact", Me.CurrentPadFile, Me.CurrentDatabase, Me.CurrentConnectionString, Me.CurrentReportsFolder, Me.CurrentUserName, Me.PreferencesStandAlone)

            ' The wizard signals completion with Yes, not OK; any other result creates nothing.
            If WizardForm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                Gallanex.Common.Reporting.Report.CreateReport(Me.CurrentConnectionString, WizardForm.getReportType, WizardForm.getScriptLanguage, WizardForm.getLandscape, WizardForm.getReportStyle, WizardForm.getTableInformation, Me.CurrentDatabase, WizardForm.getReportNameandPath, WizardForm.getDescription, WizardForm.getAuthor, WizardForm.getSecurity, WizardForm.getCategory, WizardForm.getCascade, WizardForm.getMultiColumnMode, WizardForm.getMultiColumnLayout, WizardForm.getMultiColumnCount, WizardForm.getMultiColumnWidth, WizardForm.getMultiColumnSpacing, WizardForm.GetApplyOddEvenStyle)
                CloseRepxFile(WizardForm.getReportNameandPath)
                Me.RefreshReportsGrid(False)
                If System.IO.File.Exists(WizardForm.getReportNameandPath) = True Then
                    ' Unlike ReportNew, this path opens the report with False as the second
                    ' argument.
                    OpenRepxFile(WizardForm.getReportNameandPath, False)
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ReportWizard:CreateReport")
        End Try
    End Sub


    ''' <summary>
    ''' Has no handler of its own, so errors, including a grid with no selected row, reach the
    ''' caller's Catch.
    ''' </summary>
    Private Sub RunReport()

        If System.IO.File.Exists(GridExReports.GetRow.DataRow.row("Location")) Then
            ' The wait cursor is set only when the layout file exists; a missing file is skipped
            ' silently.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The current security role and product mode are passed along so the shared runner can
            ' apply them to this report.
            Gallanex.Common.Reporting.Report.RunReport(Me.CurrentConnectionString, Me.CurrentDatabase, GridExReports.GetRow.DataRow.row("Location"), Me.CurrentSecurityRole, Me.ProductMode, Me)

        End If

    End Sub

    Private Sub mnu_runReport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_runReport.ItemClick
        Try
            RunReport()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnu_runReport_ItemClick")
        End Try
    End Sub

    Private Sub mnu_NewDashboard_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_NewDashboard.ItemClick
        Try
            ReportWizard()
            ' Preferences are reloaded after the wizard closes whether or not a report was
            ' created.
            LoadPreferences()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnu_NewDashboard_ItemClick")
        End Try
    End Sub


End Class
