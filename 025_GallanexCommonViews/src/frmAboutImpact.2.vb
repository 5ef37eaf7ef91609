' Partial code for the settings and about form that takes the host application, framework, product
' modes and every preference object through its constructor, stores them in form members and loads
' them into the controls. The constructor then locks or greys out most editing panels unless the
' product mode is Impact or Vendor. It also fills the OS and session labels, the scheduled math
' task status, the registration details and the templates. Finally it selects the requested tab.
' On Load the form raises AboutLoaded so listeners can react once it is shown.
#Region " Imports "
Imports Act.Framework
Imports System.Data
Imports Act.Shared

Imports Gallanex.Common.Actions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Wizards
Imports Gallanex.Common.Enumorators
Imports Gallanex.Common.ImageEditor
Imports NetSql.Licensing
Imports Act.UI
Imports DevExpress.XtraCharts
Imports System.ServiceProcess
Imports System.Reflection
Imports System.CodeDom
Imports System.Math
Imports Act.WindowsExplorer
Imports System.ComponentModel

#End Region

Partial Public Class frmAboutImpact
	Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Controls "

#End Region

#Region " Raise Event "
#End Region

#Region " Preference Form Custom Events "
	Public Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' The form's own EventArgs are passed on unchanged, so handlers of AboutLoaded receive the
		' same arguments as the Load event.
		RaiseEvent AboutLoaded(Me, e)
	End Sub
#End Region

#Region " Global Declarations "
		''' <summary>
		''' This dual progress form is created together with the settings form, whether or not it is
		''' ever shown.
		''' </summary>
		Dim oProgressBarDual As New Gallanex.Common.Utilities.frmProgressBarDual
		Private Property dsStructure As DataSet
		''' <summary>
		''' Starts on "Home" until another tab name is stored here.
		''' </summary>
		Private selectedtabname As String = "Home"
        Public DefaultPreference As String = String.Empty
        Public SelectedTabIndex As TabPageIndex = TabPageIndex.About
		Public odsTypesEditForms As New Gallanex.Common.GridEx.Rules
        Public odsTypesProjects As New Gallanex.Common.GridEx.Rules
        Private isGeocodeFieldsInstalled As Boolean = True
        ''' <summary>
        ''' Task Scheduler connection, opened when the form is built and kept for the form's
        ''' lifetime.
        ''' </summary>
        Private TaskService As New Microsoft.Win32.TaskScheduler.TaskService

		''' <summary>
		''' Each read builds the Users folder under the workgroup's supplemental files path and
		''' creates it if it is missing, so callers can write to the returned path straight away.
		''' The value is a String with a trailing backslash, even though the property is typed as
		''' Object.
		''' </summary>
		Private ReadOnly Property UserDirectory() As Object
			Get
				Dim path As String = HostFramework.SupplementalFileManager.Workgroup.Path + "\Gallanex\Impact\Users\"
				If Not System.IO.Directory.Exists(path) Then System.IO.Directory.CreateDirectory(path)
				Return path
			End Get
		End Property
#End Region

#Region " New "
			Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
			ByVal HostFramework As Act.Framework.ActFramework, _
			ByVal AvailViewsDataTable As Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable, _
			ByVal AssemblyInfoEx As Object, _
			ByVal ProductMode As GallanexEnumorators.ProductMode, _
			ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, _
			ByVal PluginMode As GallanexEnumorators.PluginMode, _
			ByVal DefaultPreference As String, _
			ByVal SelectedTabIndex As TabPageIndex, _
			ByVal Preferences As Preferences_Impact, _
		   ByVal PreferencesContactList As Preferences_View, _
		   ByVal PreferencesGroupList As Preferences_View, _
		   ByVal PreferencesCompanyList As Common.Classes.Preferences_View, _
		   ByVal PreferencesCalendar As Preferences_Calendar, _
		   ByVal PreferencesTask As Preferences_TaskList, _
		   ByVal PreferencesOpportunityList As Object, _
		   ByVal PreferencesReportRuntime As Preferences_View, _
		   ByVal PreferencesMemory As Preferences_Memory)

            InitializeComponent()

            ' The same default grid style is applied to all five grids before any data or
            ' mode-based colouring is set, so the LightGray overrides further down are not
            ' overwritten.
            GridExFunctions.GridExSetDefaultStyle(GridEXModules)

            GridExFunctions.GridExSetDefaultStyle(GridEXCustomTables)
            GridExFunctions.GridExSetDefaultStyle(GridEXActivityTypesEdit)
            GridExFunctions.GridExSetDefaultStyle(GridEXActivityTypesProjects)
            GridExFunctions.GridExSetDefaultStyle(GridEX_MathFunctions)

            ' All arguments are copied into members before LoadPreferences and the mode checks
            ' run, so any code those steps call sees the caller's values rather than defaults.
            Me.ProductMode = ProductMode
            Me.ApplicationMode = ApplicationMode
            Me.PluginMode = PluginMode
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.DefaultPreference = DefaultPreference
            Me.SelectedTabIndex = SelectedTabIndex
            Me.AvailViewsDataTable = AvailViewsDataTable
            Me.AssemblyInfoEx = AssemblyInfoEx

            Me.Preferences = Preferences
            Me.PreferencesContactList = PreferencesContactList
            Me.PreferencesGroupList = PreferencesGroupList
            Me.PreferencesCompanyList = PreferencesCompanyList
            Me.PreferencesCalendar = PreferencesCalendar
            Me.PreferencesTask = PreferencesTask
            Me.PreferencesOpportunityList = PreferencesOpportunityList
            Me.PreferencesReportRuntime = PreferencesReportRuntime
            Me.PreferencesMemory = PreferencesMemory

            ' The displayed product name comes from PluginMode, not ProductMode.
            lblProductNameBody.Text = GallanexEnumorators.GetProductName(Me.PluginMode)
            Me.Text = GallanexEnumorators.GetProductName(Me.PluginMode) + " Settings"

            LoadPreferences()

            If ProductMode = ProductMode.Impact Or _
            ProductMode = ProductMode.Vendor Then
                ' The new-view wizard checkbox handler is attached only in Impact or Vendor mode,
                ' so in other modes ticking that box runs no code through this handler.
                AddHandler UiChkNewViewWizard.CheckedChanged, AddressOf UiChkNewViewWizard_CheckedChanged
            Else

                ' In any other product mode, the module, table, activity, math, geocoding,
                ' calendar, start-up and misc sections are disabled, along with OK and Apply. The
                ' grids are painted LightGray so they look inactive.
                GridEXModules.Enabled = False
                GridEXModules.BackColor = Color.LightGray
                GridEXModules.RowFormatStyle.BackColor = Color.LightGray
                uiBtnAdminPanel.Enabled = False
                uiBtnOK.Enabled = False
                uiBtnApply.Enabled = False
                btnModuleSettings.Enabled = False
                btnModuleDesktop.Enabled = False
                pnlPreferenceOptions.Enabled = False
                'Getting rid of tables access
                GridEXCustomTables.Enabled = False
                GridEXCustomTables.BackColor = Color.LightGray
                GridEXCustomTables.RowFormatStyle.BackColor = Color.LightGray
                btnTableSettings.Enabled = False
                btnTablesDesktop.Enabled = False
                uiBtnManageTable.Enabled = False
                pnlTablesEditOption.Enabled = False
                pnlAddingRecords.Enabled = False
                pnlTablesUserInterface.Enabled = False
                'Getting rid of activities and all those crap
                pnlActivities.Enabled = False
                GroupControl2.Enabled = False
                pnlProjects.Enabled = False
                'Getting rid of the math 
                GridEX_MathFunctions.Enabled = False
                GridEX_MathFunctions.BackColor = Color.LightGray
                GridEX_MathFunctions.RowFormatStyle.BackColor = Color.LightGray
                pnlMathOptions.Enabled = False
                'For the geocoding, HIDE the options!
                GroupControl5.Enabled = False
                pnlNavBarGeocoding.Enabled = False
                'For the calendar and task module
                GroupControl1.Enabled = False
                pnlCalendarAndTaskOptions.Enabled = False

                pnlStartUp.Enabled = False

                pnlOpportunityOptions.Enabled = False
                pnlMiscOptions.Enabled = False
                pnlReportListOptions.Enabled = False
                pnlAutoRefresh.Enabled = False
            End If

            ' Visibility of the admin button depends only on database rights. In a restricted
            ' product mode it can therefore be visible but disabled.
            uiBtnAdminPanel.Visible = Gallanex.Common.Classes.ACTData.CanUserModifyDatabase(HostFramework)

            ' ACTSelect disables the modules grid even in Impact or Vendor mode.
            If Me.ApplicationMode = ApplicationMode.ACTSelect Then
                GridEXModules.Enabled = False
                GridEXModules.BackColor = Color.LightGray
                GridEXModules.RowFormatStyle.BackColor = Color.LightGray
            End If

            Try
                lblOSVerions.Text = Gallanex.Common.Utilities.OSInfo.OSVersionString
                Try
                    If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                        ' Only the first three letters of SessionName decide the mode. A name
                        ' shorter than three characters makes Substring throw, and the catch below
                        ' then chooses Server or Workstation from the OS type and logs the error.
                        Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                            Case "ICA"
                                lblServer.Text = "Terminal/Citrix Server MODE"
                            Case "RDP"
                                ' For an RDP session, the OS type separates server from
                                ' workstation. If that check throws, the label reads "Workstation
                                ' RDP".
                                Try
                                    If Gallanex.Common.Utilities.OSInfo.GetIsOSServer() Then
                                        lblServer.Text = "Server MODE"
                                    Else
                                        lblServer.Text = "Workstation MODE"
                                    End If
                                Catch ex As Exception
                                    lblServer.Text = "Workstation RDP"
                                End Try
                            Case "CON"
                                lblServer.Text = "Console MODE"
                            Case Else
                                lblServer.Text = "Workstation MODE"
                        End Select
                    Else
                        lblServer.Text = "Workstation MODE"
                    End If
                Catch ex As Exception

                    If Gallanex.Common.Utilities.OSInfo.GetIsOSServer() Then
                        lblServer.Text = "Server MODE"
                    Else
                        lblServer.Text = "Workstation MODE"
                    End If

                    Gallanex.Common.Utilities.LogError.Write(ex, "GetEnvironmentVariable:SessionName")

                End Try

            Catch ex As Exception
                'nothing
            End Try

            Try
                If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                    ' The full session name is appended to the mode chosen above. For example,
                    ' SessionName "RDP-Tcp#2" on a server OS gives "Server MODE : RDP-TCP#2".
                    lblServer.Text = lblServer.Text + " : " + Environment.GetEnvironmentVariable("SessionName").ToUpper
                End If
                ' The task name is built from the current database before PopulateTaskStatus runs.
                ' For a database named Sales, it is "Run math on Sales.AutoMath". A failure in
                ' either step is swallowed, and the rest of the constructor still runs.
                CurrentTaskName = "Run math on " + Me.HostFramework.CurrentDatabase + ".AutoMath"
                PopulateTaskStatus()
            Catch ex As Exception
                'Do nothing 
            End Try

            RefreshRegistration()
            Try
                ' If assigning the requested tab index throws, the first tab is shown instead.
                XtraTabControl1.SelectedTabPageIndex = Me.SelectedTabIndex
            Catch ex As Exception
                XtraTabControl1.SelectedTabPageIndex = 0
            End Try


            ' Templates are populated last, after the tab selection and all enabling and disabling
            ' are done.
            PopulateTemplates()

        End Sub
#End Region

	End Class
