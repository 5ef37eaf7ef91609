' Builds and starts the dashboard designer window, which shows one display component chosen by
' style: a chart, a pivot grid, a list view or a gauge. Each constructor runs InitializeComponent,
' copies its arguments into the form's fields and then calls InitializeUI. InitializeUI creates
' the component, binds it to DataSource and docks it into its panel. When a table name is given,
' it also loads preferences and wires the filter and date-range handlers. The Load handler does
' its work only on the first Load, guarded by isFormLoaded: it binds the date range, adds default
' series or fields when nothing is bound, and refreshes the UI and dashboard. The DataSource
' setter can drop rows with far-future close dates before the chart is bound.
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGauges.Win

Partial Public Class frmDashboardDesigner
    Inherits Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' The date range bounds come from the longer constructor and stay empty when the shorter one
    ''' is used.
    ''' </summary>
    Private CurrentDateRangeStart As String = String.Empty
    Private CurrentDateRangeEnd As String = String.Empty

    ''' <summary>
    ''' The chart used in Chart mode is the instance passed to a constructor, a clone of the
    ''' dashboard's chart, or a new chart, as decided in InitializeUI.
    ''' </summary>
    Private WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl
    Private WithEvents PivotGridControl1 As DevExpress.XtraPivotGrid.PivotGridControl
    Private WithEvents GuageControl1 As DevExpress.XtraGauges.Win.GaugeControl

    ''' <summary>
    ''' The list view is created only in List and Grid modes and stays Nothing in the other modes.
    ''' </summary>
    Private WithEvents usrViewControl1 As usrViewGeneric

    Private oDSUsers As New Gallanex.Common.GridEx.Rules
    Private oDSDateRange As New Gallanex.Common.GridEx.Rules

    Private dsFilterTable As New DataSet

    ''' <summary>
    ''' Makes the Load handler's work run only the first time the form loads.
    ''' </summary>
    Private isFormLoaded As Boolean = False

    Friend WithEvents BaseTeamCommand As New Janus.Windows.UI.CommandBars.UICommand

    ''' <summary>
    ''' When a chart already exists and the table has an "OPPORTUNITY ACTUAL_CLOSE_DATE" column, the
    ''' setter looks for a series that uses that column as its argument. If it finds one, it stores
    ''' a filtered copy of the table instead of the original. If an exception is thrown, it is
    ''' logged and the backing field keeps its previous table.
    ''' </summary>
    Public Property DataSource() As DataTable
        Get
            Return _dataTable
        End Get
        Set(ByVal value As DataTable)
            Try
                If value IsNot Nothing Then
                    If ChartControl1 IsNot Nothing Then
                        ' Columns(name) returns Nothing for a missing column, so tables without
                        ' the close-date column are stored unfiltered.
                        If value.Columns("OPPORTUNITY ACTUAL_CLOSE_DATE") IsNot Nothing Then
                            For Each serie As Series In ChartControl1.Series

                                ' The match ignores case, so a series bound to "Opportunity
                                ' Actual_Close_Date" also triggers the filter.
                                If serie.ArgumentDataMember.ToString.ToUpper = "OPPORTUNITY ACTUAL_CLOSE_DATE".ToUpper Then
                                    Dim dv As New DataView(value)
                                    ' Keeps only rows whose close date is before 9999-01-01; a row
                                    ' dated 9999-12-31, for example, is removed.
                                    dv.RowFilter = "[OPPORTUNITY ACTUAL_CLOSE_DATE] < #9999-01-01#"
                                    ' ToTable copies the filtered rows into a new DataTable, so
                                    ' the caller's table is not changed.
                                    value = dv.ToTable

                                    ' One matching series is enough, because the whole table has
                                    ' already been filtered.
                                    Exit For
                                End If
                            Next

                        End If
                    End If

                End If
                ' This also runs when value is Nothing, which clears the backing field.
                _dataTable = value
            Catch ex As Exception
                LogError.Write(ex, "frmDashboardDesigner: DataSource()")
            End Try

        End Set
    End Property

    ''' <summary>
    ''' These read-only accessors return the table name, external SQL text and connection string
    ''' that the constructors stored.
    ''' </summary>
    Public ReadOnly Property GetTablename() As String

        Get
            Return TableName
        End Get
    End Property


    Public ReadOnly Property GetExternalSQLString() As String
        Get
            Return ExternalSQLString
        End Get

    End Property


    Public ReadOnly Property GetExternalConnectionString() As String
        Get
            Return ExternalConnectionString
        End Get
    End Property

    ''' <summary>
    ''' Every field is set before InitializeUI is called, because InitializeUI reads the mode, the
    ''' file names, TableName and DataSource to decide what to build.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, _
                   ByVal PreferencesDashboard As Preferences_Dashboard, _
                   ByVal TableName As String, _
                   ByVal ConnectionString As String, _
                   ByVal SQLString As String, _
                   ByVal DashBoardName As String, _
                   ByVal usrDashboardGeneric As usrDashboardGeneric, _
                   ByVal ChartControl As DevExpress.XtraCharts.ChartControl, _
                   ByVal DesignModeDashboard As GallanexEnumorators.DesignModeDashboard, _
                   ByVal EntityDashboardMode As GallanexEnumorators.ComponentStyle, _
                   ByVal ChartConfigurationFilename As String, _
                   ByVal PivotConfigurationFilename As String, _
                   ByVal GuageConfigurationFilename As String, _
                   ByVal CurrentDateRangeStart As String, _
                   ByVal CurrentDateRangeEnd As String, _
                   ByVal DataSource As DataTable)

        ' Diese(r) Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.PreferencesDashboard = PreferencesDashboard
        Me.DesignModeDashboard = DesignModeDashboard
        Me.TableName = TableName
        Me.ExternalConnectionString = ConnectionString
        Me.ExternalSQLString = SQLString
        Me.ExternalDashBoardName = DashBoardName

        Me.ChartControl1 = ChartControl
        Me.EntityDashboardMode = EntityDashboardMode
        Me.ChartConfigurationFilename = ChartConfigurationFilename
        Me.PivotConfigurationFilename = PivotConfigurationFilename
        Me.GuageConfigurationFilename = GuageConfigurationFilename
        Me.CurrentDateRangeStart = CurrentDateRangeStart
        Me.CurrentDateRangeEnd = CurrentDateRangeEnd
        ' This goes through the DataSource setter, which runs before InitializeUI. Close-date
        ' filtering therefore applies only when a chart was passed in and already stored in
        ' ChartControl1.
        Me.DataSource = DataSource
        InitializeUI(usrDashboardGeneric)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' This constructor does not set the layout file names, the date range or DataSource.
    ''' InitializeUI restores the pivot or gauge layout only from the preferences' files when a
    ''' dashboard control is passed.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, _
                ByVal PreferencesDashboard As Preferences_Dashboard, _
                ByVal TableName As String, _
                ByVal ConnectionString As String, _
                ByVal SQLString As String, _
                ByVal DashBoardName As String, _
                ByVal usrDashboardGeneric As usrDashboardGeneric, _
                ByVal ChartControl As DevExpress.XtraCharts.ChartControl, _
                ByVal DesignModeDashboard As GallanexEnumorators.DesignModeDashboard, _
                ByVal EntityDashboardMode As GallanexEnumorators.ComponentStyle)

        ' Diese(r) Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.PreferencesDashboard = PreferencesDashboard
        Me.DesignModeDashboard = DesignModeDashboard
        Me.TableName = TableName
        Me.ExternalDashBoardName = DashBoardName
        Me.ExternalConnectionString = ConnectionString
        Me.ExternalSQLString = SQLString
        Me.ChartControl1 = ChartControl
        Me.EntityDashboardMode = EntityDashboardMode
        InitializeUI(usrDashboardGeneric)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.        

    End Sub

    ''' <summary>
    ''' Steps run in this order: style the grids, set panels and skins, build the component for
    ''' EntityDashboardMode, then load preferences and add handlers. Any exception is logged, and
    ''' the form keeps whatever was built before the failure.
    ''' </summary>
    Private Sub InitializeUI(ByVal usrDashboardGeneric As usrDashboardGeneric)
        Try
            GridExSetDefaultStyle(GridEX_DateRange)
            GridExSetDefaultStyle(GridEX_AvailUsers)
            GridExSetDefaultStyle(Me.GridEX1PivotFields)

            If PreferencesDashboard IsNot Nothing Then
                ' The users file lives in the shared preference folder; without a preferences
                ' object, UserFileName is not set here.
                Me.UserFileName = PreferencesDashboard.PreferenceFolderShared & "\AvailUsers.xml"
            End If

            ' All four designer panels fill the same area, and the Select below makes only the
            ' current style's panel visible.
            pnlDesingerChart.Dock = DockStyle.Fill
            pnlDesingerList.Dock = DockStyle.Fill
            pnlDesingerGuage.Dock = DockStyle.Fill
            pnlDesingerPivot.Dock = DockStyle.Fill

            Try
                ' Skin registration errors are logged and ignored so that building the form
                ' continues.
                DevExpress.UserSkins.BonusSkins.Register()
                DevExpress.Skins.SkinManager.EnableFormSkins()
            Catch ex As Exception
                LogError.Write(ex, "New:SkinManager")
            End Try

            Select Case EntityDashboardMode
                Case GallanexEnumorators.ComponentStyle.Chart
                    pnlDesingerChart.Visible = True
                    Me.uiBtbnOpenDesigner.Text = "   Chart Wizard"
                    Me.uiBtbnOpenDesigner.ImageKey = "imgChart.png"
                    If usrDashboardGeneric IsNot Nothing Then
                        Try
                            ' Cloning means the designer edits a copy rather than the dashboard's
                            ' own chart; if cloning fails, an empty chart is used instead.
                            ChartControl1 = DirectCast(usrDashboardGeneric.ChartControl1.Clone, ChartControl)
                        Catch ex As Exception
                            LogError.Write(ex, "InitializeUI:ChartClone")
                            ChartControl1 = New ChartControl

                        End Try
                    Else
                        ' A chart passed to the constructor is kept; a new chart is created only
                        ' when none was given.
                        If ChartControl1 Is Nothing Then
                            ChartControl1 = New ChartControl
                            If ChartControl1.Series.Count > 0 Then ChartControl1.Series(0).ShowInLegend = False
                        End If

                    End If
                    ' Binds the table returned by the DataSource property, which may be the
                    ' filtered copy.
                    ChartControl1.DataSource = DataSource
                    pnlChartControl.Controls.Add(ChartControl1)
                    ChartControl1.Dock = DockStyle.Fill

                    ChartControl1.BringToFront()
                    Me.uiBtnCreateSeries.Visible = True

                Case GallanexEnumorators.ComponentStyle.Pivot
                    pnlDesingerPivot.Visible = True
                    Me.uiBtbnOpenDesigner.Text = "   Pivot Wizard"
                    Me.uiBtbnOpenDesigner.ImageKey = "imgPivotTable.png"
                    ' In Pivot mode the wizard, defer-update and update controls are hidden, and
                    ' field customisation is shown in pnlPivotFieldsCustomization instead.
                    Me.uiBtbnOpenDesigner.Visible = False
                    Me.chkDeferUpdate.Visible = False
                    Me.uiBtnUpdateDashboard.Visible = False
                    Me.PivotGridControl1 = New DevExpress.XtraPivotGrid.PivotGridControl
                    Me.PivotGridControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                    Me.PivotGridControl1.Cursor = System.Windows.Forms.Cursors.Default
                    Me.PivotGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
                    Me.PivotGridControl1.Location = New System.Drawing.Point(4, 0)
                    Me.PivotGridControl1.Name = "pivotGridControl1"
                    Me.PivotGridControl1.OptionsCustomization.CustomizationFormLayout = DevExpress.XtraPivotGrid.Customization.CustomizationFormLayout.TopRightAndBottomLeft
                    Me.PivotGridControl1.OptionsCustomization.CustomizationFormStyle = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.ExcelXP
                    Me.PivotGridControl1.OptionsView.RowTotalsLocation = DevExpress.XtraPivotGrid.PivotRowTotalsLocation.Tree
                    Me.PivotGridControl1.OptionsView.ShowColumnHeaders = False
                    Me.PivotGridControl1.OptionsView.ShowDataHeaders = False
                    Me.PivotGridControl1.OptionsView.ShowFilterHeaders = False
                    Me.PivotGridControl1.OptionsView.ShowRowHeaders = False
                    Me.PivotGridControl1.OptionsView.ShowTotalsForSingleValues = True

                    ' With a dashboard control, the layout comes from the preferences' pivot file;
                    ' otherwise it comes from the file name given to the constructor. A missing
                    ' file leaves the default layout.
                    If usrDashboardGeneric IsNot Nothing Then
                        If System.IO.File.Exists(PreferencesDashboard.PivotConfigurationFilename) Then
                            Me.PivotGridControl1.RestoreLayoutFromXml(PreferencesDashboard.PivotConfigurationFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                        End If

                    Else
                        If System.IO.File.Exists(PivotConfigurationFilename) Then
                            Me.PivotGridControl1.RestoreLayoutFromXml(PivotConfigurationFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                        End If

                    End If

                    ' Default styling, best fit and collapsing run after the layout is restored,
                    ' so they act on the restored fields.
                    Pivot.PivotSetDefaultStyle(Me.PivotGridControl1)

                    PivotGridControl1.BestFit()

                    PivotGridControl1.CollapseAll()
                    ' Shows the field list inside the given panel rather than in a separate
                    ' customisation window.
                    PivotGridControl1.FieldsCustomization(Me.pnlPivotFieldsCustomization)

                    Me.PivotGridControl1.OptionsCustomization.AllowFilterInCustomizationForm = True
                    Me.PivotGridControl1.OptionsCustomization.AllowSortInCustomizationForm = True
                    Me.PivotGridControl1.OptionsCustomization.AllowCustomizationForm = True

                    If usrDashboardGeneric IsNot Nothing Then


                        ' Overrides the default look only when a non-empty skin name is stored in
                        ' the preferences.
                        If PreferencesDashboard.GetValue("Pivotgrid.SkinName") <> String.Empty Then
                            Me.PivotGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
                            Me.PivotGridControl1.LookAndFeel.SkinName = PreferencesDashboard.GetValue("Pivotgrid.SkinName")
                        End If

                    End If

                    PivotGridControl1.DataSource = DataSource

                    pnlPivotControl.Controls.Add(PivotGridControl1)
                    PivotGridControl1.Dock = DockStyle.Fill

                    PivotGridControl1.BringToFront()
                    Me.uiBtnCreateSeries.Visible = False
                Case GallanexEnumorators.ComponentStyle.List, GallanexEnumorators.ComponentStyle.Grid
                    pnlDesingerList.Visible = True

                    Me.uiBtbnOpenDesigner.Text = "   List Wizard"
                    Me.uiBtbnOpenDesigner.ImageKey = "imgListView.png"

                    If System.IO.File.Exists(PreferencesDashboard.GridExConfigurationFilename) Then

                    End If
                    ' When the host is not logged on, the view uses an empty workgroup path and
                    ' "_Startup" as the database name.
                    Dim WorkgroupPath As String = String.Empty
                    Dim curDatabaseName As String = "_Startup"
                    If HostFramework.IsLoggedOn Then
                        WorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                        curDatabaseName = HostFramework.CurrentDatabase
                    End If

                    ' The preferences for the list view are rooted under the user's documents
                    ' folder and tied to the current workgroup and database.
                    Dim oPreferencesImpact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5" & "\Gallanex.UI.Toolkit\", WorkgroupPath, curDatabaseName)
                    oPreferencesImpact.CurrentDatabaseName = curDatabaseName

                    Dim ACTTn As ACTData.ACTTableName

                    ' Maps the table name to the table enumeration, ignoring case; any other name,
                    ' such as "EXTERNALSQL", becomes NotInDatabase.
                    Select Case TableName.ToUpper
                        Case "ACTIVITY"
                            ACTTn = ACTData.ACTTableName.Activity
                        Case "COMPANY"
                            ACTTn = ACTData.ACTTableName.Company
                        Case "CONTACT"
                            ACTTn = ACTData.ACTTableName.Contact
                        Case "DOCUMENTS"
                            ACTTn = ACTData.ACTTableName.Documents
                        Case "GROUP"
                            ACTTn = ACTData.ACTTableName.Group
                        Case "HISTORY"
                            ACTTn = ACTData.ACTTableName.History
                        Case "NOTE"
                            ACTTn = ACTData.ACTTableName.Note
                        Case "OPPORTUNITY"
                            ACTTn = ACTData.ACTTableName.Opportunity
                        Case Else
                            ACTTn = ACTData.ACTTableName.NotInDatabase
                    End Select

                    ' The list view is created in list-view mode with this form as its owner and
                    ' the upper-cased table name.
                    Me.usrViewControl1 = New Gallanex.Common.Views.usrViewGeneric(Nothing, HostFramework, Me, GallanexEnumorators.EntityViewMode.ListView, GallanexEnumorators.EntityTabMode.HorizontalEntityNoPanels, GallanexEnumorators.ComponentStyle.None, ACTTn, TableName.ToUpper, oPreferencesImpact, True, String.Empty, String.Empty, String.Empty, GallanexEnumorators.HostApplicationType.Dynamic_Dashboard)

                    Me.usrViewControl1.Name = "UsrViewTaskList"
                    ' The view is loaded and its list refreshed before it is added to the panel
                    ' and docked.
                    Me.usrViewControl1.RefreshFirstTime()
                    Me.usrViewControl1.RefreshList(True)
                    Me.pnlDesingerList.Controls.Add(Me.usrViewControl1)
                    Me.usrViewControl1.Dock = DockStyle.Fill
                    Me.usrViewControl1.BringToFront()
                    Me.uiBtnCreateSeries.Visible = False

                Case GallanexEnumorators.ComponentStyle.Guage
                    pnlDesingerGuage.Visible = True
                    Me.uiBtbnOpenDesigner.Text = "   Guage Wizard"
                    Me.uiBtbnOpenDesigner.ImageKey = "imgGauge.png"

                    ' A new gauge control is created each time, and its layout file is chosen by
                    ' the same rule as the pivot layout.
                    GuageControl1 = New GaugeControl
                    If usrDashboardGeneric IsNot Nothing Then
                        If System.IO.File.Exists(PreferencesDashboard.GuageConfigurationFilename) Then
                            GuageControl1.RestoreLayoutFromXml(PreferencesDashboard.GuageConfigurationFilename)
                        End If
                    Else
                        If System.IO.File.Exists(GuageConfigurationFilename) Then
                            GuageControl1.RestoreLayoutFromXml(GuageConfigurationFilename)
                        End If

                    End If
                    ' A gauge that is still empty after the restore attempt, because there was no
                    ' file or the file held no gauges, opens the wizard straight away.
                    If Me.GuageControl1.Gauges.Count = 0 Then
                        ' The wizard's file is chosen by whether PreferencesDashboard exists,
                        ' as OK's save and the wizard button choose it: the file the component
                        ' reads back.
                        If PreferencesDashboard Is Nothing Then
                            OpenGuageWizard(GuageConfigurationFilename)
                        Else
                            OpenGuageWizard(PreferencesDashboard.GuageConfigurationFilename)
                        End If
                    End If

                    pnlGuageControl.Controls.Add(GuageControl1)
                    GuageControl1.Dock = DockStyle.Fill

                    GuageControl1.BringToFront()
                    Me.uiBtnCreateSeries.Visible = False

            End Select
            ' Preferences and handlers are set up only when there is a table name; with an empty
            ' name, the filter editor, the date-range grid and the date-field combo get no
            ' handlers here.
            If Me.TableName <> String.Empty Then
                Call LoadPreferences()

                ' Both handlers are attached to the same event and run in the order they were
                ' added, so FilterApplied runs first.
                AddHandler FilterEditor1.FilterConditionChanged, AddressOf FilterApplied
                AddHandler FilterEditor1.FilterConditionChanged, AddressOf FilterEditor1_FilterConditionChanged
                AddHandler Me.GridEX_DateRange.SelectionChanged, AddressOf GridEX_DateRange_SelectionChanged

                AddHandler Me.cboDateFields.SelectedIndexChanged, AddressOf cboDateFields_SelectedIndexChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "InitializeUI")


        End Try

    End Sub

    ''' <summary>
    ''' Load can fire more than once, so isFormLoaded is set early to keep the setup below from
    ''' running again.
    ''' </summary>
    Sub MyBase_Load() Handles Me.Load
        Try
            If Not isFormLoaded Then
                If PreferencesDashboard IsNot Nothing Then
                    ' The date range is bound only when a preferences object exists.
                    Call BindDateRange(True)
                End If
                isFormLoaded = True

                Select Case EntityDashboardMode
                    Case GallanexEnumorators.ComponentStyle.Chart
                        ' A chart with nothing bound gets default series for the table, and the
                        ' legend and title text boxes are filled from the first series and first
                        ' title.
                        If ChartControl1.DataSource Is Nothing Then
                            Charts.AddDefaultSeries(ChartControl1, TableName)
                            If ChartControl1.Series.Count > 0 Then
                                Me.txtLegendText.Text = ChartControl1.Series(0).LegendText
                            End If
                            If ChartControl1.Titles.Count > 0 Then
                                txtTitleText.Text = ChartControl1.Titles(0).Text
                            End If

                        End If
                        Call RefreshDashboard(Me.chkDeferUpdate.Checked)
                    Case GallanexEnumorators.ComponentStyle.Pivot
                        ' The pivot grid gets default fields and an extra refresh only when no
                        ' data source is bound.
                        If Me.PivotGridControl1.DataSource Is Nothing Then
                            Call Pivot.AddDashboardDefaultSeries(PivotGridControl1, TableName)
                            Call RefreshDashboard(Me.chkDeferUpdate.Checked)

                        End If
                    ' List, Grid and Gauge need nothing more here because InitializeUI fully
                    ' prepares them.
                    Case GallanexEnumorators.ComponentStyle.List, GallanexEnumorators.ComponentStyle.Grid
                    Case GallanexEnumorators.ComponentStyle.Guage

                End Select
                ' The UI is refreshed before the dashboard, and the dashboard refresh honours the
                ' defer-update check box.
                RefresUI()
                Call RefreshDashboard(Me.chkDeferUpdate.Checked)

            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectEntityGeneric:PopulateUI")


        End Try

    End Sub

    ''' <summary>
    ''' Generic preferences are always loaded; chart preferences are loaded only in Chart mode. The
    ''' window is then adjusted for the design mode, and any error in that step is logged.
    ''' </summary>
    Private Function LoadPreferences() As Boolean
        LoadPreferencesGeneric()
        Select Case EntityDashboardMode
            Case GallanexEnumorators.ComponentStyle.Chart
                LoadPreferencesChart()

            Case GallanexEnumorators.ComponentStyle.Pivot

            Case GallanexEnumorators.ComponentStyle.List, GallanexEnumorators.ComponentStyle.Grid


            Case GallanexEnumorators.ComponentStyle.Guage

        End Select

        ' The query button is shown only for external SQL tables; the table name is compared
        ' case-insensitively.
        Me.uiBtbnOpenQuery.Visible = (Me.TableName.ToUpper = "EXTERNALSQL")
        Try
            Select Case DesignModeDashboard
                Case GallanexEnumorators.DesignModeDashboard.DashboardDesigner
                    Me.Text = "Dashboard Filters and Designer"
                Case GallanexEnumorators.DesignModeDashboard.DesignModeDashboard
                    Me.Text = "Dashboard Designer"
                    ' Hiding the top panel shrinks the form by that panel's height, so the
                    ' designer area keeps its size.
                    Me.pnlTop.Visible = False
                    Me.Height = Me.Height - Me.pnlTop.Height
                    Me.uiBtnLayoutLoad.Visible = False
                    Me.uiBtnLayoutSaveAs.Visible = False
                Case GallanexEnumorators.DesignModeDashboard.FilterDashboard
                    Me.Text = "Dashboard Filters"
                    ' Filter-only mode hides the designer and sizes the form to the top and bottom
                    ' panels plus 200 pixels; for example, a 300-pixel top panel and a 50-pixel
                    ' bottom panel give a height of 550.
                    Me.pnlDesigner.Visible = False

                    uiBtbnOpenDesigner.Visible = False
                    uiBtbnOpenQuery.Visible = False

                    Me.Height = Me.pnlTop.Height + Me.pnlBottom.Height + 200
                    Me.pnlTop.Dock = DockStyle.Fill
                    Me.pnlTop.BringToFront()
                    ' These anchors make the date-range and users panels stretch vertically with
                    ' the top panel, while the filter options panel also stretches horizontally.
                    UsrPanelDateRange.Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left)
                    UsrPanelUsers.Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left)
                    UsrPanelFilterOptions.Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right)

            End Select
        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences:DesignModeDashboard")

        End Try

    End Function


End Class
