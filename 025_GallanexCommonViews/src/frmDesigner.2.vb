' Holds the state of an options dialog and carries it from construction to save and close. The
' constructor takes the host grid, chart and pivot controls, the preferences objects and the
' entity context, and stores them. It then selects and focuses the requested tab and calls
' InitilizeColumns and InitilizeOptions. Each other tab is initialized only the first time it is
' selected, and a per-tab flag guards this. SaveOptions writes the color rule and the selected
' fields, then stores each checkbox as a "TRUE"/"FALSE" string under a key prefixed by the view
' mode and tab mode. Closing the form backs up the settings through the host framework.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports Gallanex.Common.Classes.InfoBarTaskDetail

Partial Public Class frmDesigner

    Inherits CustomControls.FormGallanex

#Region "     Controls "

#End Region

#Region "     Events"

#End Region

#Region "     Class Members "

    Private mAvailableFields As New ArrayList
    Private mVisibleFields As New ArrayList

#End Region

#Region "     Class Common Properties "

    ''' <summary>
    ''' Receives the grid passed to the constructor.
    ''' </summary>
    Private Property GridEx() As Janus.Windows.GridEX.GridEX

    Private WithEvents ChartControl1 As DevExpress.XtraCharts.ChartControl

    Private WithEvents PivotControl1 As DevExpress.XtraPivotGrid.PivotGridControl

    Private WithEvents GuageControl1 As DevExpress.XtraGauges.Win.GaugeControl

    Private Property Preferences() As Preferences_Impact

    Private Property PreferencesEntity() As Preferences_View

    Private Property AvailViewsDataTable() As ModuleOptions.AvailViewsDataTable

    Private _IncludeWebServices As Boolean = False
    ''' <summary>
    ''' Reads and writes _IncludeCustomFields, which is declared below it. The field declared just
    ''' above belongs to IncludeWebServices.
    ''' </summary>
    Private Property IncludeCustomFields() As Boolean
        Get
            Return _IncludeCustomFields
        End Get
        Set(ByVal value As Boolean)
            _IncludeCustomFields = value
        End Set
    End Property

    Private _IncludeCustomFields As Boolean = False
    Private Property IncludeWebServices() As Boolean
        Get
            Return _IncludeWebServices
        End Get
        Set(ByVal value As Boolean)
            _IncludeWebServices = value
        End Set
    End Property

    ''' <summary>
    ''' Set from the constructor's VirtualMode argument.
    ''' </summary>
    Private Property VirtualMode() As Boolean
        Get
            Return _VirtualMode
        End Get
        Set(ByVal value As Boolean)
            _VirtualMode = value
        End Set
    End Property


    ''' <summary>
    ''' When an EntityManager is set, this returns the managed entity's DisplayName. Otherwise it
    ''' returns the stored _EntityName, so without a manager this gives the same string as
    ''' EntityName.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If Not Me.EntityManager Is Nothing Then
                Return Me.EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get

    End Property

    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' The getter ignores the stored value whenever EntityManager is set, but the setter always
    ''' writes _EntityName. The constructor assigns this before EntityManager, so the fallback is in
    ''' place if the manager argument is Nothing.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If Not Me.EntityManager Is Nothing Then
                Return Me.EntityManager.ManagedEntity.Name
            Else
                Return _EntityName
            End If
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Friend Property EntityDataTable() As DataTable
        Get
            Return _EntityDataTable
        End Get
        Set(ByVal value As DataTable)
            _EntityDataTable = value
        End Set
    End Property
#End Region

#Region "     Constructor "

    ''' <summary>
    ''' These defaults are replaced in the constructor. Their ToString values become the first two
    ''' parts of most keys written by SaveOptions, for example "Hourly.Columns.Show.TotalRow".
    ''' </summary>
    Private EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.Hourly
    Private EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.Columns

    Public Sub New(ByVal HostApplication As Object, _
                   ByVal HostFramework As ACT.Framework.ActFramework, _
                   ByVal Gridex As Janus.Windows.GridEX.GridEX, _
                   ByVal ChartControl As DevExpress.XtraCharts.ChartControl, _
                   ByVal PivotGridControl As DevExpress.XtraPivotGrid.PivotGridControl, _
                   ByVal HostTableName As Object, _
                   ByVal EntityName As String, _
                   ByVal EntityManager As Object, _
                   ByVal AvailViewsDataTable As ModuleOptions.AvailViewsDataTable, _
                   ByVal dsColorsRules As Rules, _
                   ByVal aryColorRules As ArrayList, _
                   ByVal Preferences As Preferences_Impact, _
                   ByVal PreferencesEntity As Preferences_View, _
                   ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                   ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                   ByVal SelectedTabKey As String, _
                   ByVal VirtualMode As Boolean, _
                   ByVal EntityDataTable As DataTable)
        InitializeComponent()
        ' Applies the default style to the dialog's own two grids before any tab code fills them.
        GridExSetDefaultStyle(Me.GridEX_Conditions)
        GridExSetDefaultStyle(Me.GridEX_Fields)

        Me.HostTableName = HostTableName
        Me.GridEx = Gridex
        Me.ChartControl1 = ChartControl
        Me.PivotControl1 = PivotGridControl
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.HostTableName = HostTableName
        Me.EntityName = EntityName
        ' CType throws if the object is not a CustomSubEntityManager(Of CustomSubEntityGallanex).
        ' Nothing passes through and makes the name properties fall back to _EntityName.
        Me.EntityManager = CType(EntityManager, CustomSubEntityManager(Of CustomSubEntityGallanex))
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.Preferences = Preferences
        Me.PreferencesEntity = PreferencesEntity
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.VirtualMode = VirtualMode
        Me.EntityDataTable = EntityDataTable
        Me.dsColorsRules = dsColorsRules
        Me.aryColorRules = aryColorRules

        ' The header is built after EntityManager is assigned. When a manager is present, the
        ' header shows the managed entity's Name rather than the EntityName argument.
        lblHeader.Text = Me.EntityName & " - Options"

        ' The handler is attached before the requested page is selected below, so a switch to that
        ' page can also go through the lazy tab initialization.
        AddHandler XtraTabControl1.SelectedPageChanging, AddressOf XtraTabControl1_SelectedPageChanging

        Dim tabPage As DevExpress.XtraTab.XtraTabPage
        ' With a Nothing key, the default tab stays selected and nothing is focused. The loop
        ' matches page names exactly, but the Select compares upper-cased text. So "tabchart"
        ' focuses chkShowChart without selecting the chart page, and an unknown key changes
        ' neither the page nor the focus.
        If Not SelectedTabKey Is Nothing Then
            For Each tabPage In XtraTabControl1.TabPages
                If tabPage.Name = SelectedTabKey Then
                    XtraTabControl1.SelectedTabPage = tabPage
                End If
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

        ' The panel caption tells the user whether column layouts come from shared or local
        ' preferences.
        If Me.Preferences.SharedPreferences Then
            pnlColumnLayouts.Text = "Column Layouts ( Shared )"
        Else
            pnlColumnLayouts.Text = "Column Layouts ( Local )"
        End If

        ' Runs after the tab selection. The columns tab has no lazy flag, because its setup always
        ' happens here.
        InitilizeColumns()
        InitilizeOptions()
    End Sub

#End Region

#Region "    Class Member Properties "


#End Region

#Region "     Form Methods "


    ''' <summary>
    ''' Each flag ensures the matching Initilize routine runs at most once per form instance. A flag
    ''' is set only after its routine returns, so a routine that throws is tried again on the next
    ''' visit to that tab.
    ''' </summary>
    Dim isColorInitilized As Boolean = False
    Dim isStyleInitilized As Boolean = False
    Dim isChartInitilized As Boolean = False
    Dim isPivotInitilized As Boolean = False
    Dim isDataInitilized As Boolean = False

    Private m_CurrentRow As Integer = 0
    Private m_FirstRow As Integer = 0

    Private _isDirty As Boolean = False


#Region "   FormClosing "

    ''' <summary>
    ''' Handles Closing on every close, whether or not the options were saved. A backup failure is
    ''' only logged and does not cancel the close, because e.Cancel is never touched.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            Toolkit.Backup.BackupImpactSettings(HostFramework)
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences:BackupImpactSettings")
        End Try

    End Sub

#End Region

#Region "   Tab Change"

    Private Sub XtraTabControl1_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangingEventArgs)

        ' Matches on the page being switched to. The columns case is empty, since that tab is
        ' prepared in the constructor.
        Select Case e.Page.Name
            Case Me.TabColumns.Name
            Case Me.TabColorRules.Name
                If Not isColorInitilized Then
                    InitilizeColor()
                    isColorInitilized = True
                End If
            Case Me.TabStyle.Name
                If Not isStyleInitilized Then
                    InitilizeStyle()
                    isStyleInitilized = True
                End If
            Case Me.TabChart.Name
                If Not isChartInitilized Then
                    InitilizeChart()
                    isChartInitilized = True
                End If
            Case Me.TabPivotTable.Name
                If Not isPivotInitilized Then
                    InitilizePivot()
                    isPivotInitilized = True
                End If
            Case Me.TabDataEntry.Name
                If Not isDataInitilized Then
                    InitilizeData()
                    isDataInitilized = True
                End If
        End Select
    End Sub

#End Region

#Region "    Save Options "

    ''' <summary>
    ''' Returns True only when every preference write succeeds. If one throws, the error is logged
    ''' and the function falls through to its default False, and the remaining keys are not written.
    ''' SaveColorRule runs outside any Try, so its exceptions reach the caller. A SaveSelectedFields
    ''' failure is logged, and saving continues.
    ''' </summary>
    Private Function SaveOptions() As Boolean


        ' Saves the color rule currently being edited before the other options are written.
        SaveColorRule(_CurrentColorRule)

        Try
            SaveSelectedFields()
        Catch ex As Exception
            LogError.Write(ex, "SaveSelectedFields")
        End Try

        Try

            ' With view mode Hourly, tab mode Columns and the box checked, this stores "TRUE"
            ' under "Hourly.Columns.Panels.Filter.Locked". IIf returns Object, so SetValue
            ' receives the string as Object.
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Panels.Filter.Locked", IIf(Me.chkLockFilterPanels.Checked, "TRUE", "FALSE"))

            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Panels.Chart.Caption", IIf(Me.chkChartShowCaption.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Panels.Pivot.Caption", IIf(Me.chkPivotShowCaption.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", IIf(Me.chkChartShowToolbar.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible", IIf(Me.chkPivotShowToolbar.Checked, "TRUE", "FALSE"))

            ' These three visibility keys are written before the check below, which may overwrite
            ' the list setting.
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".List.Visible", IIf(Me.chkShowGridEx.Checked, "TRUE", "FALSE"))

            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Visible", IIf(Me.chkShowChart.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Visible", IIf(Me.chkShowPivot.Checked, "TRUE", "FALSE"))

            ' If the list, chart and pivot are all unchecked, List.Visible is rewritten to "TRUE".
            ' This keeps at least one panel visible in the saved preferences.
            If Me.chkShowGridEx.Checked = False And _
            Me.chkShowChart.Checked = False And _
            Me.chkShowPivot.Checked = False Then
                Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".List.Visible", "TRUE")
            End If


            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.TotalRow", IIf(Me.chkTotalRow.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Completed", IIf(Me.chkShowCompleted.Checked, "TRUE", "FALSE"))

            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".ParentFields.HighLight", IIf(Me.chkHighLightParentColumns.Checked, "TRUE", "FALSE"))

            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Private", IIf(Me.chkShowPrivate.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.OneRowPerRecord", IIf(Me.chkShowOneRowPerRecord.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.FilterRow", IIf(Me.chkShowFilterRow.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.ChildTree", IIf(Me.chkShowChildTree.Checked, "TRUE", "FALSE"))
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.TaskList.UserData", IIf(Me.chkTaskListShowUserData.Checked, "TRUE", "FALSE"))

            ' Stores the combo's selected index rather than a "TRUE"/"FALSE" string. The index is
            ' -1 when nothing is selected.
            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".VirtualMode.Preference", cboVirtualMode.SelectedIndex)

            ' This key has no view-mode or tab-mode prefix, so one value applies to every mode.
            If chkShowOutlookTasks.Checked = True Then
                Me.PreferencesEntity.SetValue("TaskList.Show.OutlookTasks", "TRUE")
            Else
                Me.PreferencesEntity.SetValue("TaskList.Show.OutlookTasks", "FALSE")
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "SaveOptions")
        End Try
    End Function

#End Region

#End Region

End Class
