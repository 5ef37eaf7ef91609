' Lets the user configure how an entity list is shown: which columns appear, color rules, grid
' style, chart, pivot table and data entry. Each constructor stores the host grid, chart, pivot
' control, preferences and entity context, opens the requested tab, and sets up the columns and
' options straight away. The other tabs are set up only the first time they are opened, through
' the tab-changing handler and the matching isXInitilized flags. SaveOptions writes the chosen
' settings into PreferencesEntity under keys that start with the view mode and tab mode, and every
' close of the form runs a settings backup.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Janus
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports DevExpress
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports Act.UI.Windows
Imports Gallanex.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes.ModuleOptions
Imports Gallanex.Common.Classes.ACTAppFunctions
Imports Gallanex.Common.Classes.CustomSubEntityGallanex
Imports Gallanex.Common.Classes.ACTDataFunctions
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports System.IO

Partial Public Class frmDesignerMobile
    Inherits Classes.CustomControls.FormGallanex


#Region "Private Members"
    Private mAvailableFields As New ArrayList
    Private mVisibleFields As New ArrayList
    Private _IncludeWebServices As Boolean = False
    Private _IncludeCustomFields As Boolean = False
    Private _EntityName As String = String.Empty
    Private EntityViewMode As EntityViewMode = EntityViewMode.None
    Private EntityTabMode As EntityTabMode = EntityTabMode.None
    ''' <summary>
    ''' These five flags track whether each tab's initializer has run. A flag is set only after its
    ''' initializer returns, so if the initializer throws, the flag stays False and the tab is
    ''' initialized again the next time it is opened.
    ''' </summary>
    Private isColorInitilized As Boolean = False
    Private isStyleInitilized As Boolean = False
    Private isChartInitilized As Boolean = False
    Private isPivotInitilized As Boolean = False
    Private isDataInitilized As Boolean = False
    Private m_CurrentRow As Integer = 0
    Private m_FirstRow As Integer = 0
    Private _isDirty As Boolean = False

    Private Property Preferences As Preferences_Impact
    ''' <summary>
    ''' SaveOptions uses this as a key/value store, writing every option as a string or number under
    ''' a "{view}.{tab}.…" key.
    ''' </summary>
    Private Property PreferencesEntity As Preferences_View
    Private Property AvailViewsDataTable As AvailViewsDataTable


#End Region

#Region "Properties"


    ''' <summary>
    ''' This is the host list grid passed in by the caller. It is not either of the designer's own
    ''' grids (GridEX_Fields, GridEX_Conditions).
    ''' </summary>
    Private Property GridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return Me._GridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            Me._GridEx = value
        End Set
    End Property

    Private Property IncludeCustomFields() As Boolean
        Get
            Return Me._IncludeCustomFields
        End Get
        Set(ByVal value As Boolean)
            Me._IncludeCustomFields = value
        End Set
    End Property

    Private Property IncludeWebServices() As Boolean
        Get
            Return Me._IncludeWebServices
        End Get
        Set(ByVal value As Boolean)
            Me._IncludeWebServices = value
        End Set
    End Property


    Private Property VirtualMode() As Boolean
        Get
            Return Me._VirtualMode
        End Get
        Set(ByVal value As Boolean)
            Me._VirtualMode = value
        End Set
    End Property

    ''' <summary>
    ''' When an EntityManager is present, the name comes from its ManagedEntity. Otherwise it falls
    ''' back to _EntityName, the same field the EntityName setter writes, so with no manager
    ''' EntityDisplayName and EntityName return the same text.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.DisplayName
            Else
                Return Me._EntityName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter always stores into _EntityName, but the getter ignores that field whenever an
    ''' EntityManager is set. A name assigned here only takes effect when there is no manager.
    ''' </summary>
    Public Property EntityName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Return Me._EntityName
            End If
        End Get
        Set(ByVal value As String)
            Me._EntityName = value
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value
        End Set
    End Property


    Friend Property EntityDataTable() As DataTable
        Get
            Return Me._EntityDataTable
        End Get
        Set(ByVal value As DataTable)
            Me._EntityDataTable = value
        End Set
    End Property

    Private Property ApplicationMode() As ApplicationMode
        Get
            Return Me._ApplicationMode
        End Get
        Set(ByVal value As ApplicationMode)
            Me._ApplicationMode = value
        End Set
    End Property


#End Region
    ''' <summary>
    ''' This overload never assigns ApplicationMode, does no mobile layout, and does not hide
    ''' pnlColumnOptions. The styles are applied to the designer's two grids first, then the context
    ''' is stored, the starting tab is chosen, and the columns and options are initialized.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication,
                   ByVal HostFramework As ActFramework,
                     ByVal Gridex As Janus.Windows.GridEX.GridEX,
                   ByVal ChartControl As DevExpress.XtraCharts.ChartControl,
                   ByVal PivotGridControl As DevExpress.XtraPivotGrid.PivotGridControl,
                   ByVal HostTableName As Object, ByVal EntityName As String,
                   ByVal EntityManager As Object,
                   ByVal AvailViewsDataTable As AvailViewsDataTable,
                   ByVal dsColorsRules As Rules,
                   ByVal aryColorRules As ArrayList,
                   ByVal Preferences As Preferences_Impact,
                   ByVal PreferencesEntity As Preferences_View,
                   ByVal EntityViewMode As EntityViewMode,
                   ByVal EntityTabMode As EntityTabMode,
                   ByVal SelectedTabKey As String,
                   ByVal VirtualMode As Boolean,
                   ByVal EntityDataTable As DataTable)

        InitializeComponent()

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
        ' EntityManager arrives as Object and is converted at run time on assignment. Any value
        ' that is not Nothing and not a CustomSubEntityManager(Of CustomSubEntityGallanex) throws
        ' here.
        Me.EntityManager = EntityManager
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.Preferences = Preferences
        Me.PreferencesEntity = PreferencesEntity
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.VirtualMode = VirtualMode
        Me.EntityDataTable = EntityDataTable
        Me.dsColorsRules = dsColorsRules
        Me.aryColorRules = aryColorRules

        ' The handler is attached before the starting tab is selected below. A page change made
        ' there can therefore reach the same lazy initialization that a click on the tab would.
        AddHandler Me.XtraTabControl1.SelectedPageChanging, AddressOf XtraTabControl1_SelectedPageChanging


        ' If SelectedTabKey is Nothing, the control's default tab stays selected and nothing is
        ' focused. The tab is matched against the page Name with case-sensitive equality, but the
        ' focus target is chosen by upper-cased comparison with the field names. For example,
        ' "tabchart" selects no page but still focuses chkShowChart.
        If SelectedTabKey IsNot Nothing Then
            Dim tabPage As Global.DevExpress.XtraTab.XtraTabPage
            For Each tabPage In Me.XtraTabControl1.TabPages
                If tabPage.Name = SelectedTabKey Then Me.XtraTabControl1.SelectedTabPage = tabPage
            Next
            Select Case SelectedTabKey.ToUpper
                Case NameOf(TabColumns).ToUpper
                    Me.lbAvail.Focus()
                Case NameOf(TabColorRules).ToUpper
                    Me.GridEX_Conditions.Focus()
                Case NameOf(TabStyle).ToUpper
                    Me.cboGridlines.Focus()
                Case NameOf(TabChart).ToUpper
                    Me.chkShowChart.Focus()
                Case NameOf(TabPivotTable).ToUpper
                    Me.chkShowPivot.Focus()
                Case NameOf(TabDataEntry).ToUpper
                    Me.lstBoxDataDLYFiles.Focus()
            End Select
        End If


        ' Columns and options are initialized every time the form is built. The color, style,
        ' chart, pivot and data tabs wait until they are first opened.
        InitilizeColumns()

        InitilizeOptions()

    End Sub

    ''' <summary>
    ''' This matches the first overload but adds ApplicationMode, the mobile dialog layout, and the
    ''' column-options panel check.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication,
                  ByVal HostFramework As ActFramework,
                    ByVal ApplicationMode As ApplicationMode,
                    ByVal Gridex As Janus.Windows.GridEX.GridEX,
                     ByVal ChartControl As DevExpress.XtraCharts.ChartControl,
                     ByVal PivotGridControl As DevExpress.XtraPivotGrid.PivotGridControl,
                     ByVal HostTableName As Object,
                     ByVal EntityName As String,
                  ByVal EntityManager As Object,
                  ByVal AvailViewsDataTable As AvailViewsDataTable,
                  ByVal dsColorsRules As Rules,
                  ByVal aryColorRules As ArrayList,
                  ByVal Preferences As Preferences_Impact,
                  ByVal PreferencesEntity As Preferences_View,
                  ByVal EntityViewMode As EntityViewMode,
                  ByVal EntityTabMode As EntityTabMode,
                             ByVal SelectedTabKey As String,
                           ByVal VirtualMode As Boolean,
                   ByVal EntityDataTable As DataTable)

        InitializeComponent()

        GridExSetDefaultStyle(Me.GridEX_Conditions)
        GridExSetDefaultStyle(Me.GridEX_Fields)

        ' On mobile, the dialog is fitted to the host application's location and size, and the
        ' bottom button panel is hidden so the tabs fill the form. The base class's MobileCancel
        ' and MobileSave events are wired only when a control named pnlTopMobile is found in this
        ' form.
        If Computer.isMobile Then
            Computer.SetMobileDialog(Me, HostApplication.Location, HostApplication.Size)

            Me.pnlBottonMaster.Visible = False
            Me.XtraTabControl1.BringToFront()
            Dim pnlTopMobile As Control = FindControl("pnlTopMobile", Me)
            If Not pnlTopMobile Is Nothing Then
                AddHandler MyBase.MobileCancel, AddressOf MobileCancel_click
                AddHandler MyBase.MobileSave, AddressOf MobileSave_click
            End If
        End If


        Me.HostTableName = HostTableName
        Me.GridEx = Gridex
        Me.ChartControl1 = ChartControl
        Me.PivotControl1 = PivotGridControl
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.HostTableName = HostTableName
        Me.EntityName = EntityName
        Me.EntityManager = EntityManager
        Me.AvailViewsDataTable = AvailViewsDataTable
        Me.Preferences = Preferences
        Me.PreferencesEntity = PreferencesEntity
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.VirtualMode = VirtualMode
        Me.EntityDataTable = EntityDataTable
        Me.ApplicationMode = ApplicationMode
        ' In Dialog mode, Save is disabled. SaveOptions also returns True without writing anything
        ' in Dialog or Client mode.
        If Me.ApplicationMode = ApplicationMode.Dialog Then Me.uiBtnSave.Enabled = False

        Me.dsColorsRules = dsColorsRules
        Me.aryColorRules = aryColorRules
        ' The column-options panel stays visible only when the file named by
        ' LogError.DisplayErrorsFileName exists on disk.
        If Not (File.Exists(LogError.DisplayErrorsFileName)) Then
            Me.pnlColumnOptions.Visible = False

        End If
        AddHandler Me.XtraTabControl1.SelectedPageChanging, AddressOf XtraTabControl1_SelectedPageChanging

        If SelectedTabKey IsNot Nothing Then
            Dim tabPage As Global.DevExpress.XtraTab.XtraTabPage
            For Each tabPage In Me.XtraTabControl1.TabPages
                If tabPage.Name = SelectedTabKey Then Me.XtraTabControl1.SelectedTabPage = tabPage
            Next
            Select Case SelectedTabKey.ToUpper
                Case NameOf(TabColumns).ToUpper
                    Me.lbAvail.Focus()
                Case NameOf(TabColorRules).ToUpper
                    Me.GridEX_Conditions.Focus()
                Case NameOf(TabStyle).ToUpper
                    Me.cboGridlines.Focus()
                Case NameOf(TabChart).ToUpper
                    Me.chkShowChart.Focus()
                Case NameOf(TabPivotTable).ToUpper
                    Me.chkShowPivot.Focus()
                Case NameOf(TabDataEntry).ToUpper
                    Me.lstBoxDataDLYFiles.Focus()
            End Select
        End If


        InitilizeColumns()

        InitilizeOptions()

    End Sub


    ''' <summary>
    ''' Closes without saving. Unlike MobileSave_click, this does not set DialogResult to OK.
    ''' </summary>
    Private Sub MobileCancel_click()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form closes with OK only when SaveOptions succeeds. If the color rule fails to save, or
    ''' a preference write throws, the form stays open. In Dialog or Client mode, SaveOptions
    ''' returns True at once, so the form closes with OK and nothing is written.
    ''' </summary>
    Private Sub MobileSave_click()
        If SaveOptions() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Handles the Closing event, so it runs on every close, whether the user saved or cancelled. A
    ''' backup failure is logged and swallowed, and the close is never cancelled here.
    ''' </summary>
    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            Backup.BackupImpactSettings(Me.HostFramework)
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences:BackupImpactSettings")
        End Try
    End Sub


    ''' <summary>
    ''' Runs each tab's initializer once, just before the tab is first shown. The Columns tab needs
    ''' nothing here because the constructors already called InitilizeColumns. Exceptions are
    ''' logged, and the page change still goes ahead because e.Cancel is never set.
    ''' </summary>
    Private Sub XtraTabControl1_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangingEventArgs)

        Try
            Select Case e.Page.Name
                Case Me.TabColumns.Name

                Case Me.TabColorRules.Name
                    If Not Me.isColorInitilized Then
                        InitilizeColor()
                        Me.isColorInitilized = True
                    End If
                Case Me.TabStyle.Name
                    If Not Me.isStyleInitilized Then
                        InitilizeStyle()
                        Me.isStyleInitilized = True
                    End If
                Case Me.TabChart.Name
                    If Not Me.isChartInitilized Then
                        InitilizeChart()
                        Me.isChartInitilized = True
                    End If
                Case Me.TabPivotTable.Name
                    If Not Me.isPivotInitilized Then
                        InitilizePivot()
                        Me.isPivotInitilized = True
                    End If
                Case Me.TabDataEntry.Name
                    If Not Me.isDataInitilized Then
                        InitilizeData()
                        Me.isDataInitilized = True
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SelectedPageChanging")
        End Try

    End Sub

    ''' <summary>
    ''' The steps run in a fixed order. First comes the early return for Dialog and Client modes.
    ''' Next the current color rule is saved, and if that fails the function returns False before
    ''' anything else is written. Then the selected fields are saved; a failure there is only logged
    ''' and does not stop the save. Last come the preference writes. Writes made before an exception
    ''' stay in PreferencesEntity, because nothing is rolled back.
    ''' </summary>
    Private Function SaveOptions() As Boolean
        Dim value As Boolean
        If Me.ApplicationMode = Utilities.GallanexEnumorators.ApplicationMode.Dialog Or Me.ApplicationMode = Utilities.GallanexEnumorators.ApplicationMode.Client Then
            value = True
            Return value
        End If

        If Not SaveColorRule(Me._CurrentColorRule) Then
            value = False
            Return value
        End If

        Try
            SaveSelectedFields()
        Catch ex As Exception
            LogError.Write(ex, "SaveSelectedFields")
        End Try

        Try
            ' Each key is prefixed with the view mode and tab mode, so settings are kept
            ' separately per view and tab. With both modes at None, this key is
            ' "None.None.Panels.Filter.AutoHide". Checkbox states are stored as the strings "TRUE"
            ' and "FALSE".
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Panels.Filter.AutoHide", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkAutoFilterPanels.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Panels.Filter.Locked", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkLockFilterPanels.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Panels.Chart.Caption", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkChartShowCaption.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Panels.Pivot.Caption", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkPivotShowCaption.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Chart.Component.Toolbar.Visible", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkChartShowToolbar.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Pivot.Component.Toolbar.Visible", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkPivotShowToolbar.Checked, "TRUE", "FALSE"))

            PreferencesEntity.SetValue(String.Format("{0}.{1}.List.Visible", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowGridEx.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Chart.Visible", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowChart.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Pivot.Visible", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowPivot.Checked, "TRUE", "FALSE"))
            ' This keeps at least one panel visible. With list, chart and pivot all unchecked, the
            ' stored values become List TRUE, Chart FALSE and Pivot FALSE.
            If chkShowGridEx.Checked = False And chkShowChart.Checked = False And chkShowPivot.Checked = False Then
                PreferencesEntity.SetValue(String.Format("{0}.{1}.List.Visible", EntityViewMode.ToString, EntityTabMode.ToString), "TRUE")

            End If

            PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.TotalRow", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkTotalRow.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.Completed", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowCompleted.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.ParentFields.HighLight", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkParentColumnsGrey.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.ParentFields.Italic", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkParentColumnsItalic.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Refresh.OnNavigate", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkRefreshOnNavigate.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.Private", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowPrivate.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Filters.Sticky", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkStickyFilters.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.OneRowPerRecord", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowOneRowPerRecord.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.FilterRow", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowFilterRow.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.ChildTree", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkShowChildTree.Checked, "TRUE", "FALSE"))
            PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.TaskList.UserData", EntityViewMode.ToString, EntityTabMode.ToString), IIf(chkTaskListShowUserData.Checked, "TRUE", "FALSE"))
            ' Unlike the flags above, this stores the combo box's SelectedIndex as a number. It is
            ' -1 when nothing is selected.
            PreferencesEntity.SetValue(String.Format("{0}.{1}.VirtualMode.Preference", EntityViewMode.ToString, EntityTabMode.ToString), cboVirtualMode.SelectedIndex)

            ' This key has no view or tab prefix, so the Outlook-tasks setting is shared by every
            ' view and tab mode.
            If chkShowOutlookTasks.Checked Then
                PreferencesEntity.SetValue("TaskList.Show.OutlookTasks", "TRUE")
            Else
                PreferencesEntity.SetValue("TaskList.Show.OutlookTasks", "FALSE")
            End If

            ' Preview-panel settings are written only if the Style tab was opened during this
            ' session. Otherwise the stored values are left as they were, rather than overwritten
            ' with the state of controls that were never loaded.
            If isStyleInitilized Then
                If UiChkShowPreviewPanel.Checked Then

                    PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.PreviewPanel", EntityViewMode.ToString, EntityTabMode.ToString), "TRUE")
                Else
                    PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.PreviewPanel", EntityViewMode.ToString, EntityTabMode.ToString), "FALSE")
                End If
                If Me.cboFieldPreviewPanel.SelectedItem IsNot Nothing Then
                    ' displayname is read late-bound from the selected item. An item without that
                    ' member throws, and the Catch turns that into a False result. With no
                    ' selection, an empty string is stored instead.
                    PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.PreviewPanel.Field", EntityViewMode.ToString, EntityTabMode.ToString), Me.cboFieldPreviewPanel.SelectedItem.displayname)
                Else
                    PreferencesEntity.SetValue(String.Format("{0}.{1}.Show.PreviewPanel.Field", EntityViewMode.ToString, EntityTabMode.ToString), String.Empty)
                End If
            End If
            value = True
            Return value

        Catch ex As Exception
            LogError.Write(ex, "SaveOptions")
            value = False
            Return value

        End Try


    End Function

End Class
