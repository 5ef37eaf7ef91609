' Hosts a chart for one entity, binds it to a DataTable supplied by the owning view, and keeps its
' design in .cht layout files in a shared per-entity folder, with the current file tracked in
' preferences. The constructor stores the host objects and calls LoadPreferences, which sets
' toolbar visibility, fills the layout dropdown and loads the current layout. Loading a layout
' saves the bound table and puts it back through the DataSource setter, which filters close dates
' and refreshes the chart. Toolbar and menu commands are first offered to the host, then run a
' new, open, save, duplicate, print, export or designer action, and finally reload preferences.
' Clicking a data point raises an event carrying an equality filter, so the host can drill into
' the matching records.
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DocEngine.Word
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Dashboards
Imports Janus.Windows.EditControls
Imports ComboStyle = Janus.Windows.EditControls.ComboStyle
Imports System.Drawing.Imaging
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Public Class usrChartGeneric

    ''' <summary>
    ''' The canceled flag is passed ByRef, so a handler can set it to True and stop
    ''' UiCommandManagerChart_CommandClick from running its own action for that command key.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal CommandKey As String, ByVal usrChartGeneric As usrChartGeneric, ByRef canceled As Boolean)
    Public Delegate Sub EventHandlerRefreshList(ByVal RefreshOptionsUI As Boolean)
    Public Delegate Sub EventHandlerSeriesPointSelected(ByVal EntityName As String, ByVal ChartControl As ChartControl, ByVal SeriesPoint As SeriesPoint, ByVal dataFilter As DataFilter)

    Public Event EventCommandClick As EventHandlerCommand
    Public Event EventChartSeriesPointSelected As EventHandlerSeriesPointSelected
    Public Event RefreshList As EventHandlerRefreshList

    Private HostApplication As Object
    ''' <summary>
    ''' Every layout path is resolved through this framework object together with EntityName, so
    ''' both must be set before any layout is saved or loaded.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
    Private PreferencesEntity As Preferences_View
    Private EntityViewMode As EntityViewMode
    Private EntityTabMode As EntityTabMode
    ''' <summary>
    ''' These hold the last range given to RefreshChart. They do not filter the data here; they are
    ''' handed on to the dashboard designer.
    ''' </summary>
    Public Property CurrentDateRangeStart As String = String.Empty
    Public Property CurrentDateRangeEnd As String = String.Empty
    Private EntityName As String

    ''' <summary>
    ''' This is the owning view. OpenDashboardDesign asks it to refresh the list when the reloaded
    ''' chart ends up with no data bound.
    ''' </summary>
    Private _usrViewGeneric As usrViewGeneric
    Private Property usrViewGeneric As usrViewGeneric
        Get
            Return _usrViewGeneric
        End Get
        Set(value As usrViewGeneric)
            _usrViewGeneric = value
        End Set
    End Property

    Sub New(ByVal HostApplication As Object,
            ByVal HostFramework As Act.Framework.ActFramework,
            ByVal EntityName As String,
            ByVal Preferences As Preferences_Impact,
            ByVal PreferencesEntity As Preferences_View,
            ByVal EntityViewMode As EntityViewMode,
            ByVal EntityTabMode As EntityTabMode,
            ByVal usrViewGeneric As usrViewGeneric)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        Me.EntityName = EntityName
        Me.Preferences = Preferences
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.usrViewGeneric = usrViewGeneric

        ' This call must come last because it loads the layout, and the layout path depends on
        ' HostFramework, EntityName and Preferences being assigned above.
        LoadPreferences(PreferencesEntity)

    End Sub


    Public Property DataSource As DataTable
        Get
            Return CType(ChartControl1.DataSource, DataTable)
        End Get
        Set(ByVal value As DataTable)
            ' When the table has the close-date column and some series uses it as its argument
            ' (compared without case), the chart is bound to a filtered copy. That copy keeps only
            ' rows dated before 9999-01-01. Other tables are bound unchanged.
            Try
                Dim s As Series
                Dim rowfilter As DataView
                If Not value Is Nothing AndAlso
                        Not ChartControl1 Is Nothing AndAlso
                        Not value.Columns("OPPORTUNITY ACTUAL_CLOSE_DATE") Is Nothing Then
                    For Each s In ChartControl1.Series
                        If s.ArgumentDataMember.ToString.ToUpper = "OPPORTUNITY ACTUAL_CLOSE_DATE".ToUpper Then
                            rowfilter = New DataView(value)
                            rowfilter.RowFilter = "[OPPORTUNITY ACTUAL_CLOSE_DATE] < #9999-01-01#"
                            value = rowfilter.ToTable
                            Exit For
                        End If
                    Next
                End If
                ChartControl1.DataSource = value
                ' A Nothing table is bound but does not trigger a redraw.
                If value IsNot Nothing Then RefreshChart(CurrentDateRangeStart, CurrentDateRangeEnd)
            Catch ex As Exception
                ' This message comes from a layout whose series name a column the table lacks. In
                ' that case the host is asked to rebuild the list instead of the error being
                ' logged.
                If ex.Message.StartsWith("The datasource doesn't contain a datamember with the") Then
                    RaiseEvent RefreshList(False)
                Else
                    LogError.Write(ex, "Impact Chart: DataSource()")
                End If
            End Try
        End Set
    End Property

    Private Sub VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Each change of visibility refills the layout list, so files added to the shared folder
        ' since the last fill show up.
        LoadDropDown()
    End Sub

    Public Sub RefreshChart(ByVal CurrentDateRangeStart As String, ByVal CurrentDateRangeEnd As String)

        Try

            Me.CurrentDateRangeStart = CurrentDateRangeStart
            Me.CurrentDateRangeEnd = CurrentDateRangeEnd

            ' A chart with no series gets the default series for the entity. That layout is saved
            ' at once as the current file, and the dropdown is refilled so it shows the file.
            If ChartControl1.Series.Count = 0 Then
                Charts.AddDefaultSeries(ChartControl1, EntityName)
                SaveLayout()
                LoadDropDown()
            End If

            ChartControl1.RefreshData()

            ChartControl1.Refresh()

        Catch ex As Exception
            LogError.Write(ex, "Chart:RefreshChart")
        End Try

    End Sub


    ''' <summary>
    ''' Writes the chart to the current layout file held in preferences for this entity.
    ''' </summary>
    Public Sub SaveLayout()
        SaveLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
    End Sub

    Public Sub SaveLayout(ByVal FileName As String)

        Try
            ChartControl1.SaveToFile(FileName)
        Catch ex As Exception
            LogError.Write(ex, "Chart:SaveLayout")
        End Try

    End Sub

    Public Sub LoadLayout()
        ' The layout path is resolved through the framework session, so nothing is loaded while no
        ' user is logged on.
        If HostFramework.IsLoggedOn = False Then Exit Sub
        LoadLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
    End Sub

    ''' <summary>
    ''' Loads a layout file and then rebinds the data. If the file is missing or holds no series,
    ''' default series are added and saved to the current layout file. Errors are rethrown so that
    ''' ChartOpen can fall back to the previous layout.
    ''' </summary>
    Private Sub LoadLayout(ByVal FileName As String)

        Try

            'Store data before loading the layout
            Dim DataSaved As DataTable = CType(ChartControl1.DataSource, DataTable)

            ' The table is captured before this step and reassigned after it, so the DataSource
            ' setter runs again. That reapplies the close-date filter and the refresh for the
            ' newly loaded series.
            If IO.File.Exists(FileName) Then
                ChartControl1.LoadFromFile(FileName)
            Else
                ChartControl1.Series.Clear()
                Charts.AddDefaultSeries(ChartControl1, EntityName)
                SaveLayout()
                LoadDropDown()
            End If

            ' A file that loads but defines no series would leave an empty chart, so default
            ' series are added and saved in this case as well.
            If ChartControl1.Series.Count = 0 Then
                Charts.AddDefaultSeries(ChartControl1, EntityName)
                SaveLayout()
            End If

            'Restore the datasource
            DataSource = DataSaved

        Catch ex As Exception
            LogError.Write(ex, "Chart:LoadLayout")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Exports in the given image format. Failures are only logged and are not reported to the
    ''' caller.
    ''' </summary>
    Public Sub ExportToImage(ByVal FileName As String, ByVal format As ImageFormat)

        Try
            ChartControl1.ExportToImage(FileName, format)
        Catch ex As Exception
            LogError.Write(ex, "Chart:ExportToImage")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the view preferences and then reloads the dropdown and layout. Because it ends in
    ''' LoadLayout, each call replaces the live chart design with the one saved in the current
    ''' layout file.
    ''' </summary>
    Friend Sub LoadPreferences(ByVal PreferencesEntity As Preferences_View)

        Try

            Me.PreferencesEntity = PreferencesEntity

            '==========================================================================
            'Components
            '==========================================================================
            If Me.PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible") = "TRUE" Then
                UiToolbarChart.Visible = True
            Else
                UiToolbarChart.Visible = False
            End If

            LoadDropDown()

            '==========================================================================
            'Load the layout
            '==========================================================================
            LoadLayout()


        Catch ex As Exception
            LogError.Write(ex, "Chart:LoadPreferences")
        End Try

    End Sub


    Private Sub ChartControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles ChartControl1.MouseDown
        Try
            ' The right-click menu label shows the opposite of the toolbar's present state, so
            ' choosing it toggles visibility.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If Me.UiToolbarChart.Visible = True Then
                    mnuToolbar.Text = "Hide Toolbar"
                Else
                    mnuToolbar.Text = "Show Toolbar"
                End If
                Me.ContextMenuChart.Show(sender)
            End If
        Catch ex As Exception
            LogError.Write(ex, "ChartControl1_MouseDown")
        End Try
    End Sub

    Private Sub UiCommandManagerChart_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManagerChart.CommandClick

        Try

            Dim Canceled As Boolean
            Dim DoRefreshPreferences As Boolean = False

            ' The host sees each command before the control acts on it and may cancel it through
            ' the ByRef flag.
            RaiseEvent EventCommandClick(sender, e.Command.Key, Me, Canceled)

            If Not Canceled Then

                Select Case e.Command.Key

                    Case mnuDesign.Key

                        OpenDashboardDesign()


                    Case mnuNew.Key

                        ChartNew()


                    Case mnuPrint.Key

                        ChartPrint()


                    Case mnuOpen.Key

                        ChartOpen("")


                    Case mnuSave.Key

                        ChartSave(True)


                    Case mnuDuplicate.Key

                        ChartSaveAs()


                    Case mnuToolbar.Key

                        ' The stored preference is flipped here. The Visible value set on the next
                        ' lines is then replaced by LoadPreferences below, which reads the new
                        ' stored value. Example: stored "TRUE" becomes "FALSE", and the toolbar
                        ' ends up hidden.
                        If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible") = "TRUE" Then
                            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", "FALSE")
                            UiToolbarChart.Visible = True
                        Else
                            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", "TRUE")
                            UiToolbarChart.Visible = False
                        End If


                    Case mnuExport.Key

                        ChartExport()

                End Select

            End If

            ' This runs even for canceled commands. It refreshes toolbar visibility and the
            ' dropdown, and it reloads the chart from the current layout file.
            LoadPreferences(PreferencesEntity)


        Catch ex As Exception
            LogError.Write(ex, "Chart:UiCommandManagerChart_CommandClick")
        End Try

    End Sub

#Region "Columns Drop Down"

    Public Sub LoadDropDown()

        Try

            ' The handler is detached while the list is rebuilt, so clearing and reselecting items
            ' does not reload a layout. It is reattached at the end so that repeated calls leave
            ' only one subscription.
            If Not UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox Is Nothing Then
                RemoveHandler UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf lstLayouts_SelectedIndexChanged
            End If

            ' The dropdown is filled only once the command manager has built its command bars.
            If UiCommandManagerChart.CommandBars.Count > 0 Then


                '==========================================================================
                'Layout dropdown
                '==========================================================================
                CType(UiToolbarChart.Commands(mnuLayoutDropDown.Key).Control, UIComboBox).ComboStyle = ComboStyle.DropDownList

                'Set the DisplayMember to the column "Text" of the DataTable
                If Not UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox() Is Nothing Then

                    UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.DisplayMember = "Text"
                    UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.ValueMember = "Value"
                    UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.DataMember = "Value"

                End If

                'Get the selected item UID to restore it after refreshing the combo
                Dim SelectedIndex As Integer = UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndex

                'Clean the combo list and refill it
                UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Clear()

                ' Each .cht file in the entity's shared folder becomes an item. The value is the
                ' full path and the text is the name without extension. An error on one file skips
                ' only that file.
                For Each file As System.IO.FileInfo In New IO.DirectoryInfo(PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName)).GetFiles("*.cht")
                    Try
                        Dim uiCbItem As UIComboBoxItem

                        uiCbItem = New UIComboBoxItem
                        uiCbItem.Value = file.FullName
                        uiCbItem.Text = Computer.JustFileNameNoExt(file.FullName)

                        UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Add(uiCbItem)

                        ' The entry matching the current layout file (compared without case) takes
                        ' over the saved index. If none matches, the earlier selection position is
                        ' kept.
                        If file.FullName.ToUpper = Preferences.CurrentChartLayoutFile(HostFramework, EntityName).ToUpper Then
                            SelectedIndex = UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                        End If

                    Catch ex As Exception
                    End Try
                Next

                ' The old index is clamped to the new list length. Example: index 5 with 3 files
                ' gives index 2; with no files it gives -1, so nothing is selected.
                If SelectedIndex >= UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count Then
                    UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                Else
                    UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = SelectedIndex
                End If

                CType(UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox, UIComboBase).ComboStyle = ComboStyle.DropDownList
                UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]

            End If

            If Not UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox Is Nothing Then
                AddHandler UiCommandManagerChart.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf lstLayouts_SelectedIndexChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadColumnDropDown")
        End Try

    End Sub

    Private Sub lstLayouts_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenDashboardDesign()
    End Sub

    ''' <summary>
    ''' Picking a layout makes its full path the current layout file for the entity and loads it
    ''' right away.
    ''' </summary>
    Private Sub lstLayouts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Preferences.CurrentChartLayoutFile(HostFramework, EntityName) = mnuLayoutDropDown.GetUIComboBox.SelectedItem.Value
            LoadLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
        Catch ex As Exception
            LogError.Write(ex, "lstLayouts_SelectedIndexChanged")
        End Try

    End Sub

#End Region

#Region "Export"

    Private Sub ChartExport()

        Try

            ' The filter order fixes the FilterIndex values used below, which are 1-based. The
            ' default index 4 is PDF, matching the ".pdf" default file name.
            Dim dialog As SaveFileDialog = New SaveFileDialog()

            dialog.Filter = "HTML (*.html)|*.html|Image (*.bmp)|*.bmp|MHT (*.mht)|*.mht|PDF (*.pdf)|*.pdf|Rich Text (*.rtf)|*.rtf|Excel 2003 (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx"
            dialog.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            dialog.CreatePrompt = False
            dialog.Title = "Impact Suite - Export Chart"
            dialog.FileName = EntityName & " chart.pdf"
            dialog.FilterIndex = 4


            If dialog.ShowDialog() = DialogResult.OK Then
                Select Case dialog.FilterIndex
                    Case 1
                        ChartControl1.ExportToHtml(dialog.FileName)
                        Exit Select
                    Case 2
                        ChartControl1.ExportToImage(dialog.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                        Exit Select
                    Case 3
                        ChartControl1.ExportToMht(dialog.FileName)
                        Exit Select
                    Case 4
                        ChartControl1.ExportToPdf(dialog.FileName)
                        Exit Select
                    Case 5
                        ChartControl1.ExportToRtf(dialog.FileName)
                        Exit Select
                    Case 6
                        ChartControl1.ExportToXls(dialog.FileName)
                        Exit Select
                    Case 7
                        ChartControl1.ExportToXlsx(dialog.FileName)
                        Exit Select
                    Case Else
                        MessageBox.Show("Unknown format", "Export", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Select
                End Select

                ' The exported file is opened with whatever program the shell associates with its
                ' extension.
                Process.Start(dialog.FileName)
            End If

        Catch ex As Exception
            LogError.Write(ex, "ChartExport")
        End Try

    End Sub

    Private Sub ChartPrint()

        Try
            ' The chart reports whether its printing support is available. Without it, a message
            ' is shown instead of the preview.
            If Not ChartControl1.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting.dll' is not found", "Error")
                Return
            End If

            ChartControl1.ShowPrintPreview()
        Catch ex As Exception
            LogError.Write(ex, "ChartPrint")
        End Try

    End Sub

#End Region

#Region "Layout Load, Save ..."

    ''' <summary>
    ''' The current layout is saved first so unsaved edits are kept. The live chart is then written
    ''' under the new name, so a new layout starts as a copy of the present one and becomes the
    ''' current file.
    ''' </summary>
    Private Sub ChartNew()

        Try

            'Save the current layout before creating new.
            ChartSave(False)
            'Get the new layout name
            Dim frm As frmNewFileName = New frmNewFileName(PreferencesEntity, PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName))
            frm.txtLayoutName.Text = ""
            frm.ShowDialog(HostApplication)

            ' A canceled dialog or a blank name leaves the current layout file unchanged.
            If frm.DialogResult = Windows.Forms.DialogResult.OK And (frm.txtLayoutName.Text <> "") Then

                Preferences.CurrentChartLayoutFile(HostFramework, EntityName) = PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName) & "\" & frm.txtLayoutName.Text & ".cht"
                SaveLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))

            End If
            frm.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "ChartNew")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current layout, then writes the chart to a new file in the shared folder and makes
    ''' that file the current layout.
    ''' </summary>
    Private Sub ChartSaveAs()

        Try

            'Save the current layout
            ChartSave(False)
            'Save it as a new name
            Dim frm As frmNewFileName = New frmNewFileName(PreferencesEntity, PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName))
            frm.txtLayoutName.Text = ""
            frm.ShowDialog(HostApplication)

            If frm.DialogResult = Windows.Forms.DialogResult.OK And (frm.txtLayoutName.Text <> "") Then
                ChartControl1.SaveToFile(PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName) & "\" & frm.txtLayoutName.Text & ".cht")

                Preferences.CurrentChartLayoutFile(HostFramework, EntityName) = PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName) & "\" & frm.txtLayoutName.Text & ".cht"
                SaveLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))

            End If
            frm.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "ChartSaveAs")
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the current layout file. The confirmation box appears only when called from the
    ''' Save command, not when saving before New or Duplicate.
    ''' </summary>
    Private Sub ChartSave(ByVal showConfirm As Boolean)

        Try

            ChartControl1.SaveToFile(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
            If showConfirm = True Then MessageBox.Show("The chart layout file has been saved." & vbCr & vbCr & Preferences.CurrentChartLayoutFile(HostFramework, EntityName), "Layout", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            LogError.Write(ex, "ChartSave")
        End Try

    End Sub

    ''' <summary>
    ''' The Open command passes an empty name, which fails the File.Exists test, so the user is
    ''' always asked to pick a file.
    ''' </summary>
    Private Sub ChartOpen(ByVal filename As String)

        Try

            'If the file doesn not exist
            If IO.File.Exists(filename) = False Then
                'Give to the user the option to chose a file to load.
                Dim dialog As OpenFileDialog = New OpenFileDialog
                Dim ext As String = "cht"
                dialog.Filter = "Gallanex Chart Template (*." + ext + ")|*." + ext + "| All Files (*.*)|*.*"
                dialog.InitialDirectory = PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName)
                dialog.Title = "Impact Suite - Open Layout"
                If dialog.ShowDialog <> DialogResult.OK Then Exit Sub
                filename = dialog.FileName
            End If

            If IO.File.Exists(filename) = True Then
                Try
                    ' The preference is updated only after LoadLayout succeeds. On failure the
                    ' catch reloads the still-current earlier file and reports the error.
                    LoadLayout(filename)
                    Preferences.CurrentChartLayoutFile(HostFramework, EntityName) = filename
                Catch ex As Exception
                    ChartControl1.LoadFromFile(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
                    MessageBox.Show("Error loading the layout file." & vbCr & vbCr & ex.Message, "Layout", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

        Catch ex As Exception
            LogError.Write(ex, "ChartOpen")
        End Try

    End Sub

#End Region

#Region "Open Design Form"

    ''' <summary>
    ''' The designer receives a clone of the chart, so edits there do not touch this control. On OK
    ''' the layout is reloaded from the current layout file.
    ''' </summary>
    Private Sub OpenDashboardDesign()

        Try

            Dim View As frmDashboardDesigner

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            View = New frmDashboardDesigner(HostFramework, Nothing, EntityName, String.Empty, String.Empty, String.Empty, Nothing, CType(ChartControl1.Clone(), DevExpress.XtraCharts.ChartControl), DesignModeDashboard.Layout, ComponentStyle.Chart, Preferences.CurrentChartLayoutFile(HostFramework, EntityName), String.Empty, String.Empty, CurrentDateRangeStart, CurrentDateRangeEnd, DataSource)

            If View.ShowDialog(Me.FindForm) = DialogResult.OK Then
                LoadLayout()
                ' If the reloaded chart has no table bound, the owning view is asked to refresh
                ' its list.
                If ChartControl1.DataSource Is Nothing Then
                    usrViewGeneric.RefreshList(False)
                End If
            End If
            View.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "DashboardDesign")
        End Try

    End Sub

#End Region

#Region "Chart Select"


    ''' <summary>
    ''' The hand cursor appears only over a data point, signalling that a click there selects it.
    ''' </summary>
    Private Sub chartControl1_ObjectHotTracked(sender As Object, e As HotTrackEventArgs) Handles ChartControl1.ObjectHotTracked

        Try

            If e.HitInfo.SeriesPoint IsNot Nothing Then
                Me.Cursor = Cursors.Hand
            Else
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            LogError.Write(ex, "chartControl1_ObjectHotTracked")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a String equality filter on the argument column of the first series, using the
    ''' point's trimmed argument text, and raises it to the host. Example: argument " Won " gives
    ''' column = "Won".
    ''' </summary>
    Private Sub chartControl1_ObjectSelected(sender As Object, e As HotTrackEventArgs) Handles ChartControl1.ObjectSelected

        Try

            Dim point As SeriesPoint = TryCast(e.AdditionalObject, SeriesPoint)
            Dim arrgumentValue As String
            Dim dataFilter As DataFilter

            If point IsNot Nothing Then
                arrgumentValue = point.Argument.ToString.Trim
                ' The column always comes from Series(0), whichever series the clicked point
                ' belongs to.
                dataFilter = New DataFilter(ChartControl1.Series(0).ArgumentDataMember, GetType(String).FullName, DevExpress.XtraCharts.DataFilterCondition.Equal, arrgumentValue)

                RaiseEvent EventChartSeriesPointSelected(EntityName, ChartControl1, point, dataFilter)

            End If

        Catch ex As Exception
            LogError.Write(ex, "chartControl1:ObjectSelected")
        End Try


    End Sub
    Private Sub PIVOT_chartControl1_ObjectSelected(sender As Object, e As HotTrackEventArgs)

        Try

        Catch ex As Exception
            LogError.Write(ex, "chartControl1_ObjectSelected")
        End Try


    End Sub


    ''' <summary>
    ''' Returns the first field whose AreaIndex equals areaIndex. It returns Nothing when no field
    ''' matches or when the loop throws.
    ''' </summary>
    Private Function GetFieldByAreaIndex(fields As List(Of PivotGridField), areaIndex As Integer) As PivotGridField

        Try

            For Each Field As PivotGridField In fields
                If Field.AreaIndex = areaIndex Then Return Field
            Next

        Catch ex As Exception
            LogError.Write(ex, "GetFieldByAreaIndex")
        End Try

        Return Nothing

    End Function

#End Region

#Region "Drilldown"

    Private Sub chartControl1_MouseDown2(sender As Object, e As MouseEventArgs) Handles ChartControl1.MouseDown

        Try

        Catch ex As Exception
            LogError.Write(ex, "chartControl1:DrillDown")
        End Try

    End Sub

#End Region

End Class
