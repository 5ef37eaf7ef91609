' Builds and saves the options dialog for one entity view: construction, lazy set-up of each tab,
' and writing the chosen options back as preferences. Both constructors store the host objects,
' controls and preference stores in properties, pick the requested tab, focus a control on it,
' caption the layouts panel from the shared-preferences flag, and then call InitilizeColumns and
' InitilizeOptions. Each tab except Columns is set up the first time it is selected, and a flag
' stops it being set up again. SaveOptions writes each checkbox into PreferencesEntity as "TRUE"
' or "FALSE", under keys that begin with the view mode and tab mode. Closing the form backs up the
' settings.
#Region " Namespace Imports ... "
Imports System.ComponentModel

#Region " Gallanex Imports "
#End Region

#Region " Infragistics "

#End Region

#Region " Act Imports "
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
#End Region

#Region "DevExpress"
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges.Base
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Win.Gauges.Digital
Imports DevExpress.XtraGauges.Win.Gauges.Linear
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Printing.PreviewPages
#End Region

Imports Gallanex.Common.Utilities


#End Region

Partial Public Class frmDesigner
    Inherits Classes.CustomControls.FormGallanex

#Region " Chart Events "
    ''' <summary>
    ''' Not created by this form: each constructor assigns the host's chart here. Because the field
    ''' is WithEvents, any Handles clauses on it attach when it is assigned.
    ''' </summary>
    Private WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl

#End Region

#Region " PivotGrid Events "
    Private WithEvents PivotControl1 As DevExpress.XtraPivotGrid.PivotGridControl

#End Region

#Region " Data Events "

    ''' <summary>
    ''' Because the event is Shared, handlers are held by the class rather than by one form, so they
    ''' stay attached after any single designer closes.
    ''' </summary>
    Public Shared Event VirtualModeSwitch As VirtualModeEventHandler

#End Region


#Region " Variables "
    Private mAvailableFields As New ArrayList
    Private mVisibleFields As New ArrayList


#End Region

#Region " GuageControl Variable and Properties "

    Private WithEvents GuageControl1 As DevExpress.XtraGauges.Win.GaugeControl
#End Region

#Region  "Private Variables"

    ''' <summary>
    ''' Must be set before use: both constructors read its SharedPreferences flag without a null
    ''' check, so passing Nothing throws during construction.
    ''' </summary>
    Private Property Preferences() As Classes.Preferences_Impact
        Get
            Return _Preferences
        End Get
        Set(ByVal value As Classes.Preferences_Impact)
            _Preferences = value
        End Set
    End Property
    ''' <summary>
    ''' Key/value store that SaveOptions writes every per-view setting into.
    ''' </summary>
    Private Property PreferencesEntity() As Classes.Preferences_View
        Get
            Return _PreferencesEntity
        End Get
        Set(ByVal value As Classes.Preferences_View)
            _PreferencesEntity = value
        End Set
    End Property

    Private Property AvailViewsDataTable() As Classes.ModuleOptions.AvailViewsDataTable
        Get
            Return _AvailViewsDataTable
        End Get
        Set(ByVal value As Classes.ModuleOptions.AvailViewsDataTable)
            _AvailViewsDataTable = value
        End Set
    End Property


    Private Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _GridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _GridEx = value
        End Set
    End Property

    Private _IncludeCustomFields As Boolean = False
    Private Property IncludeCustomFields() As Boolean
        Get
            Return _IncludeCustomFields
        End Get
        Set(ByVal value As Boolean)
            _IncludeCustomFields = value
        End Set
    End Property

    Private _IncludeWebServices As Boolean = False
    Private Property IncludeWebServices() As Boolean
        Get
            Return _IncludeWebServices
        End Get
        Set(ByVal value As Boolean)
            _IncludeWebServices = value
        End Set
    End Property
    Private Property VirtualMode() As Boolean
        Get
            Return _VirtualMode
        End Get
        Set(ByVal value As Boolean)
            _VirtualMode = value
        End Set
    End Property


#Region " Entity Manager "
    Private Property EntityManager() As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property
    ''' <summary>
    ''' Prefers the managed entity's display name. With no manager it falls back to the stored name,
    ''' e.g. Nothing plus EntityName "Orders" returns "Orders". When a manager is present, its
    ''' ManagedEntity must not be Nothing.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.DisplayName
            End If

            Return _EntityName
        End Get
    End Property
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' The setter always stores into _EntityName, but the getter returns the manager's Name
    ''' whenever a manager is set. Assigning this property then has no visible effect until the
    ''' manager is cleared.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If EntityManager IsNot Nothing Then
                Return EntityManager.ManagedEntity.Name
            End If

            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Friend Property EntityDataTable() As DataTable
        Get
            Return _EntityDataTable
        End Get
        Set(ByVal value As DataTable)
            _EntityDataTable = value
        End Set
    End Property
#End Region

    Private Property ApplicationMode() As GallanexEnumorators.ApplicationMode
        Get
            Return _ApplicationMode
        End Get
        Set(ByVal value As GallanexEnumorators.ApplicationMode)
            _ApplicationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Together with EntityTabMode, this supplies the first two segments of every per-view
    ''' preference key. With both left at All, SaveOptions writes keys such as
    ''' "All.All.Show.TotalRow".
    ''' </summary>
    Private EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.All
    Private EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.All

    ''' <summary>
    ''' One-time guards for the lazy tab initializers. Each is set only after its initializer
    ''' returns without throwing, so a failed initializer runs again the next time its tab is
    ''' selected.
    ''' </summary>
    Private isColorInitilized As Boolean = False
    Private isStyleInitilized As Boolean = False
    Private isChartInitilized As Boolean = False
    Private isPivotInitilized As Boolean = False
    Private isDataInitilized As Boolean = False

    Private m_CurrentRow As Integer = 0
    Private m_FirstRow As Integer = 0

    Private _isDirty As Boolean = False
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Constructor used without an ApplicationMode. The field keeps its default value here, the
    ''' save button is never disabled, the column options panel is never hidden, and the layouts
    ''' caption reads "Column Layouts".
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal Gridex As Janus.Windows.GridEX.GridEX, ByVal ChartControl As DevExpress.XtraCharts.ChartControl, ByVal PivotGridControl As DevExpress.XtraPivotGrid.PivotGridControl, ByVal HostTableName As Object, ByVal EntityName As String, ByVal EntityManager As Object, ByVal AvailViewsDataTable As Classes.ModuleOptions.AvailViewsDataTable, ByVal dsColorsRules As Gallanex.Common.GridEx.Rules, ByVal aryColorRules As ArrayList, ByVal Preferences As Classes.Preferences_Impact, ByVal PreferencesEntity As Classes.Preferences_View, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal SelectedTabKey As String, ByVal VirtualMode As Boolean, ByVal EntityDataTable As DataTable)

        InitializeComponent()

        ' Applies the shared default style to this dialog's own two grids before any of them are
        ' filled.
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_Conditions)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_Fields)

        Me.HostTableName = CType(HostTableName, Classes.ACTData.ACTTableName)
        Me.GridEx = Gridex
        ChartControl1 = ChartControl
        PivotControl1 = PivotGridControl
        ' CType on an object throws InvalidCastException if HostApplication is some other type,
        ' while Nothing passes through as Nothing.
        Me.HostApplication = CType(HostApplication, Act.UI.ActApplication)
        Me.HostFramework = HostFramework
        Me.HostTableName = CType(HostTableName, Classes.ACTData.ACTTableName)
        Me.EntityName = EntityName
        ' Nothing converts to Nothing here, which makes EntityName and EntityDisplayName fall back
        ' to the name stored just above.
        Me.EntityManager = CType(EntityManager, CustomSubEntityManager(Of Classes.CustomSubEntityGallanex))
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.Preferences = Preferences
        Me.PreferencesEntity = PreferencesEntity
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.VirtualMode = VirtualMode
        Me.EntityDataTable = EntityDataTable
        Me.dsColorsRules = dsColorsRules
        Me.aryColorRules = aryColorRules

        ' Runs after EntityManager is set, so when a manager is supplied the header shows the
        ' manager's entity name rather than the EntityName argument.
        lblHeader.Text = Me.EntityName & " - Options"

        ' Attached before the tab is selected below. Setting SelectedTabPage can raise
        ' SelectedPageChanging, which runs the lazy initializer for the requested tab.
        AddHandler XtraTabControl1.SelectedPageChanging, AddressOf XtraTabControl1_SelectedPageChanging

        ' Nothing skips tab selection and focus. An unknown key leaves the designer's default tab
        ' and moves no focus.
        If SelectedTabKey IsNot Nothing Then
            For Each tabPage As DevExpress.XtraTab.XtraTabPage In XtraTabControl1.TabPages
                If tabPage.Name = SelectedTabKey Then XtraTabControl1.SelectedTabPage = tabPage
            Next

            ' Focus matching is case-insensitive because both sides are upper-cased, but the tab
            ' loop above compares Name exactly. For example, "tabchart" focuses chkShowChart
            ' without switching to the chart tab.
            Select Case SelectedTabKey.ToUpper
                Case "TabColumns".ToUpper
                    lbAvail.Focus()
                Case "TabColorRules".ToUpper
                    GridEX_Conditions.Focus()
                Case "TabStyle".ToUpper
                    cboGridlines.Focus()
                Case "TabChart".ToUpper
                    chkShowChart.Focus()
                Case "TabPivotTable".ToUpper
                    chkShowPivot.Focus()
                Case "TabDataEntry".ToUpper
                    lstBoxDataDLYFiles.Focus()
            End Select
        End If

        If Me.Preferences.SharedPreferences Then
            pnlColumnLayouts.Text = "Column Layouts ( Shared )"
        Else
            pnlColumnLayouts.Text = "Column Layouts ( Local )"
        End If

        InitilizeColumns()
        InitilizeOptions()
    End Sub

    ''' <summary>
    ''' Mode-aware constructor. Viewer mode disables saving, the column options panel is hidden
    ''' unless the error-display file exists, and the layouts caption drops the word "Column".
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal Gridex As Janus.Windows.GridEX.GridEX, ByVal ChartControl As DevExpress.XtraCharts.ChartControl, ByVal PivotGridControl As DevExpress.XtraPivotGrid.PivotGridControl, ByVal HostTableName As Object, ByVal EntityName As String, ByVal EntityManager As Object, ByVal AvailViewsDataTable As Classes.ModuleOptions.AvailViewsDataTable, ByVal dsColorsRules As Gallanex.Common.GridEx.Rules, ByVal aryColorRules As ArrayList, ByVal Preferences As Classes.Preferences_Impact, ByVal PreferencesEntity As Classes.Preferences_View, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal SelectedTabKey As String, ByVal VirtualMode As Boolean, ByVal EntityDataTable As DataTable)

        InitializeComponent()

        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_Conditions)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_Fields)

        Me.HostTableName = CType(HostTableName, Classes.ACTData.ACTTableName)
        Me.GridEx = Gridex
        ChartControl1 = ChartControl
        PivotControl1 = PivotGridControl
        Me.HostApplication = CType(HostApplication, Act.UI.ActApplication)
        Me.HostFramework = HostFramework
        Me.HostTableName = CType(HostTableName, Classes.ACTData.ACTTableName)
        Me.EntityName = EntityName
        Me.EntityManager = CType(EntityManager, CustomSubEntityManager(Of Classes.CustomSubEntityGallanex))
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.Preferences = Preferences
        Me.PreferencesEntity = PreferencesEntity
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.VirtualMode = VirtualMode
        Me.EntityDataTable = EntityDataTable
        Me.ApplicationMode = ApplicationMode

        ' Saving is blocked at two levels: this button is disabled, and SaveOptions itself returns
        ' True without writing anything in Viewer or Demo mode.
        If Me.ApplicationMode = GallanexEnumorators.ApplicationMode.Viewer Then
            uiBtnSave.Enabled = False
        End If

        Me.dsColorsRules = dsColorsRules
        Me.aryColorRules = aryColorRules

        lblHeader.Text = Me.EntityName & " - Options"

        ' The file's existence is checked only once, at construction. When it is absent the
        ' options panel is hidden and the layouts panel grows to 524 to fill the freed space.
        If Not IO.File.Exists(LogError.DisplayErrorsFileName) Then
            pnlColumnOptions.Visible = False
            pnlColumnLayouts.Height = 524
        End If

        AddHandler XtraTabControl1.SelectedPageChanging, AddressOf XtraTabControl1_SelectedPageChanging

        If SelectedTabKey IsNot Nothing Then
            For Each tabPage As DevExpress.XtraTab.XtraTabPage In XtraTabControl1.TabPages
                If tabPage.Name = SelectedTabKey Then XtraTabControl1.SelectedTabPage = tabPage
            Next

            Select Case SelectedTabKey.ToUpper
                Case "TabColumns".ToUpper
                    lbAvail.Focus()
                Case "TabColorRules".ToUpper
                    GridEX_Conditions.Focus()
                Case "TabStyle".ToUpper
                    cboGridlines.Focus()
                Case "TabChart".ToUpper
                    chkShowChart.Focus()
                Case "TabPivotTable".ToUpper
                    chkShowPivot.Focus()
                Case "TabDataEntry".ToUpper
                    lstBoxDataDLYFiles.Focus()
            End Select
        End If

        If Me.Preferences.SharedPreferences Then
            pnlColumnLayouts.Text = "Layouts ( Shared )"
        Else
            pnlColumnLayouts.Text = "Layouts ( Local )"
        End If

        InitilizeColumns()
        InitilizeOptions()
    End Sub
#End Region

#Region " Form Events "
    ''' <summary>
    ''' Runs on every close. A failed backup is logged and swallowed, and Cancel is never set, so a
    ''' backup error never keeps the form open.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Try
            Toolkit.Backup.BackupImpactSettings(HostFramework)
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences:BackupImpactSettings")
        End Try
    End Sub

    ''' <summary>
    ''' Compares the incoming page's Name with each tab's Name. Columns needs no lazy step, and any
    ''' other page matches no case. Exceptions are logged but e.Cancel is left alone, so the page
    ''' still changes.
    ''' </summary>
    Private Sub XtraTabControl1_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangingEventArgs)
        Try
            Select Case e.Page.Name
                Case TabColumns.Name

                Case TabColorRules.Name
                    If Not isColorInitilized Then
                        InitilizeColor()
                        isColorInitilized = True
                    End If
                Case TabStyle.Name
                    If Not isStyleInitilized Then
                        InitilizeStyle()
                        isStyleInitilized = True
                    End If
                Case TabChart.Name
                    If Not isChartInitilized Then
                        InitilizeChart()
                        isChartInitilized = True
                    End If
                Case TabPivotTable.Name
                    If Not isPivotInitilized Then
                        InitilizePivot()
                        isPivotInitilized = True
                    End If
                Case TabDataEntry.Name
                    If Not isDataInitilized Then
                        InitilizeData()
                        isDataInitilized = True
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SelectedPageChanging")
        End Try
    End Sub
#End Region

#Region " Save "
    ''' <summary>
    ''' Returns True without writing in Demo or Viewer mode. Returns False if the current colour
    ''' rule is rejected, before anything else is saved. A failure in SaveSelectedFields is logged
    ''' and the save carries on. An exception while writing preferences returns False, but keys
    ''' already written stay written.
    ''' </summary>
    Private Function SaveOptions() As Boolean
        If ApplicationMode = GallanexEnumorators.ApplicationMode.Demo Or ApplicationMode = GallanexEnumorators.ApplicationMode.Viewer Then
            Return True
        End If

        ' Checked first so that a rejected colour rule aborts the save before any field or
        ' preference change is made.
        If Not SaveColorRule(_CurrentColorRule) Then
            Return False
        End If

        Try
            SaveSelectedFields()
        Catch ex As Exception
            LogError.Write(ex, "SaveSelectedFields")
        End Try

        Try
            ' Keys are "<EntityViewMode>.<EntityTabMode>.<suffix>". For example, with View mode
            ' All, Tab mode All and auto-hide ticked, this writes "All.All.Panels.Filter.AutoHide"
            ' = "TRUE".
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Filter.AutoHide", CStr(IIf(chkAutoFilterPanels.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Filter.Locked", CStr(IIf(chkLockFilterPanels.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Chart.Caption", CStr(IIf(chkChartShowCaption.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Pivot.Caption", CStr(IIf(chkPivotShowCaption.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", CStr(IIf(chkChartShowToolbar.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible", CStr(IIf(chkPivotShowToolbar.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".List.Visible", CStr(IIf(chkShowGridEx.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible", CStr(IIf(chkShowChart.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible", CStr(IIf(chkShowPivot.Checked, "TRUE", "FALSE")))

            ' Keeps at least one panel visible. If the list, chart and pivot are all unticked,
            ' List.Visible is first written "FALSE" above and then overwritten with "TRUE" here.
            If Not chkShowGridEx.Checked And Not chkShowChart.Checked And Not chkShowPivot.Checked Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".List.Visible", "TRUE")
            End If

            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.TotalRow", CStr(IIf(chkTotalRow.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed", CStr(IIf(chkShowCompleted.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".ParentFields.HighLight", CStr(IIf(chkParentColumnsGrey.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".ParentFields.Italic", CStr(IIf(chkParentColumnsItalic.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Refresh.OnNavigate", CStr(IIf(chkRefreshOnNavigate.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private", CStr(IIf(chkShowPrivate.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Filters.Sticky", CStr(IIf(chkStickyFilters.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.OneRowPerRecord", CStr(IIf(chkShowOneRowPerRecord.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow", CStr(IIf(chkShowFilterRow.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.ChildTree", CStr(IIf(chkShowChildTree.Checked, "TRUE", "FALSE")))
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.TaskList.UserData", CStr(IIf(chkTaskListShowUserData.Checked, "TRUE", "FALSE")))
            ' Stores the combo's index as text rather than a TRUE/FALSE flag. With nothing
            ' selected this writes "-1".
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".VirtualMode.Preference", CStr(cboVirtualMode.SelectedIndex))

            ' This key carries no mode prefix, so one value is shared by every view and tab mode.
            If chkShowOutlookTasks.Checked Then
                PreferencesEntity.SetValue("TaskList.Show.OutlookTasks", "TRUE")
            Else
                PreferencesEntity.SetValue("TaskList.Show.OutlookTasks", "FALSE")
            End If

            ' The preview panel keys are written only if the Style tab was opened this session.
            ' Otherwise the stored values are left as they were.
            If isStyleInitilized Then
                If UiChkShowPreviewPanel.Checked Then
                    PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.PreviewPanel", "TRUE")
                Else
                    PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.PreviewPanel", "FALSE")
                End If

                ' Stores the selected item's displayname through a late-bound call. With no
                ' selection it stores an empty string, which clears any earlier field.
                If cboFieldPreviewPanel.SelectedItem IsNot Nothing Then
                    PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.PreviewPanel.Field", CStr(cboFieldPreviewPanel.SelectedItem.displayname))
                Else
                    PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.PreviewPanel.Field", String.Empty)
                End If
            End If

            ' Reached only when every write above has succeeded.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SaveOptions")
        End Try

        Return False
    End Function
#End Region

End Class
