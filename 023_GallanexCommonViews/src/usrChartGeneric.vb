' Binds a DataTable to a chart whose series layout is kept in .cht files in a shared per-entity
' folder, and the preferences object marks one of those files as current. Construction loads
' preferences, which sets toolbar visibility, fills the layout drop-down from that folder and
' loads the current layout. The DataSource setter drops far-future close dates and then calls
' RefreshChart, which adds and saves default series whenever the chart has none. Toolbar and
' context-menu commands go to EventCommandClick listeners first. Unless a listener cancels, the
' built-in new, open, save, duplicate, export, print or designer action runs, and preferences and
' layout are then reloaded. Clicking a series point raises EventChartSeriesPointSelected with an
' equality filter on the clicked argument.
Imports System.IO
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Utils.Deferred
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Drawing
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.UI
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid.Data
Imports Gallanex.Common.Utilities.GallanexEnumorators
Public Class usrChartGeneric
    Inherits UserControl

    ''' <summary>
    ''' A handler can set canceled to True to stop UiCommandManagerChart_CommandClick from running
    ''' its built-in action for CommandKey; the later preference and layout reload still happens.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal CommandKey As String, ByVal usrChartGeneric As usrChartGeneric, ByRef canceled As Boolean)
    Public Event EventCommandClick As EventHandlerCommand

    ''' <summary>
    ''' Raised from chartControl1_ObjectSelected with a filter that compares the first series'
    ''' argument member to the clicked point's argument text.
    ''' </summary>
    Public Delegate Sub EventHandlerSeriesPointSelected(ByVal EntityName As String, ByVal ChartControl As ChartControl, ByVal SeriesPoint As SeriesPoint, ByVal dataFilter As DataFilter)
    Public Event EventChartSeriesPointSelected As EventHandlerSeriesPointSelected

    Public Delegate Sub EventHandlerRefreshList(ByVal RefreshOptionsUI As Boolean)
    Public Event RefreshList As EventHandlerRefreshList

    Private HostApplication As Object
    Dim HostFramework As ActFramework
    Dim Preferences As Preferences_Impact
    Dim PreferencesEntity As Preferences_View
    Dim EntityViewMode As EntityViewMode
    Dim EntityTabMode As EntityTabMode
    ''' <summary>
    ''' Date range bounds are kept as plain strings and are never parsed here; they are only passed
    ''' back into RefreshChart and the dashboard designer.
    ''' </summary>
    Dim _CurrentDateRangeStart As String = String.Empty
    Dim _CurrentDateRangeEnd As String = String.Empty
    Dim EntityName As String

    Public Property DataSource As DataTable
        Get
            Return Me.ChartControl1.DataSource
        End Get
        Set(value As DataTable)
            ' Any failure while filtering or binding is logged and swallowed, so the property
            ' setter never throws to its caller.
            Try
                'Remove any close date outliers.
                If value IsNot Nothing Then
                    If Me.ChartControl1 IsNot Nothing Then
                        ' Rows dated 9999-01-01 or later are removed only when the table has the
                        ' close-date column and some series uses that column as its argument
                        ' member, compared case-insensitively. DataView.ToTable builds a new
                        ' table, so the caller's table keeps all its rows; for example, ten rows
                        ' with two dated 9999-12-31 bind as eight.
                        If value.Columns("OPPORTUNITY ACTUAL_CLOSE_DATE") IsNot Nothing Then
                            For Each series As Series In Me.ChartControl1.Series
                                If series.ArgumentDataMember IsNot Nothing Then
                                    If series.ArgumentDataMember.ToString.ToUpper = "OPPORTUNITY ACTUAL_CLOSE_DATE".ToUpper Then
                                        Dim tempView2 As New DataView(value)
                                        tempView2.RowFilter = "[OPPORTUNITY ACTUAL_CLOSE_DATE] < #9999-01-01#"
                                        value = tempView2.ToTable
                                        ' Leaves the loop after the first matching series, so the
                                        ' table is filtered once even when several series share
                                        ' the column.
                                        Exit For
                                    End If
                                End If
                            Next
                        End If


                    End If

                    ' A table left with no rows clears the binding instead of binding an empty
                    ' table; RefreshChart still runs next, so a chart with no series gets and
                    ' saves its defaults even without data.
                    If value.Rows.Count > 0 Then
                        Me.ChartControl1.DataSource = value
                    Else
                        Me.ChartControl1.DataSource = Nothing
                    End If
                    If value IsNot Nothing Then RefreshChart(Me.CurrentDateRangeStart, Me.CurrentDateRangeEnd)
                Else
                    Me.ChartControl1.DataSource = Nothing
                End If

            Catch ex As Exception
                LogError.Write(ex, String.Format("Impact Chart: DataSource()"))
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Plain storage; RefreshChart overwrites both values each time it is called.
    ''' </summary>
    Public Property CurrentDateRangeStart As String
        Get
            Return _CurrentDateRangeStart
        End Get
        Set(value As String)
            _CurrentDateRangeStart = value
        End Set
    End Property
    Public Property CurrentDateRangeEnd As String
        Get
            Return _CurrentDateRangeEnd
        End Get
        Set(value As String)
            _CurrentDateRangeEnd = value
        End Set
    End Property

    ''' <summary>
    ''' The owning view, asked to refresh its list when the designer leaves the chart with no data.
    ''' </summary>
    Private Property usrViewGeneric As usrViewGeneric

    Public Property RunDesignerWizard As Boolean = True

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, ByVal PreferencesEntity As Preferences_View, ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode, ByVal usrViewGeneric As usrViewGeneric)

        InitializeComponent()


        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.Preferences = Preferences
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.usrViewGeneric = usrViewGeneric
        ' Must come after the field assignments, because LoadPreferences builds preference keys
        ' from the view and tab modes and finds layout files through HostFramework and EntityName.
        LoadPreferences(PreferencesEntity)
    End Sub
    ''' <summary>
    ''' Refills the layout list each time the control is shown or hidden, so .cht files added to the
    ''' shared folder in the meantime appear.
    ''' </summary>
    Private Sub VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        LoadDropDown()
    End Sub


    ''' <summary>
    ''' Stores the range and, if the chart has no series, creates the entity's default series,
    ''' writes them to the current layout file and refills the drop-down so a newly created file is
    ''' listed. It then re-reads the bound data.
    ''' </summary>
    Public Sub RefreshChart(ByVal CurrentDateRangeStart As String, CurrentDateRangeEnd As String)
        Try
            Me.CurrentDateRangeStart = CurrentDateRangeStart
            Me.CurrentDateRangeEnd = CurrentDateRangeEnd


            If ChartControl1.Series.Count = 0 Then
                Charts.AddDefaultSeries(ChartControl1, EntityName)
                SaveLayout()
                LoadDropDown()
            End If

            ChartControl1.RefreshData()
        Catch ex As Exception
            LogError.Write(ex, "Chart:RefreshChart")
        End Try
    End Sub

    ''' <summary>
    ''' Writes to whichever file the preferences currently mark as this entity's chart layout.
    ''' </summary>
    Public Sub SaveLayout()
        SaveLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
    End Sub

    ''' <summary>
    ''' Save failures, such as a missing folder or a locked file, are logged and not rethrown.
    ''' </summary>
    Public Sub SaveLayout(ByVal FileName As String)
        Try
            ChartControl1.SaveToFile(FileName)
        Catch ex As Exception
            LogError.Write(ex, "Chart:SaveLayout")
        End Try
    End Sub

    Public Sub LoadLayout()
        ' Does nothing while the host framework reports no logged-on user, leaving the chart as it
        ' is.
        If HostFramework.IsLoggedOn = False Then Exit Sub
        LoadLayout(Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName))

    End Sub

    Private Sub LoadLayout(ByVal FileName As String)
        Try
            ' The current binding is captured before loading and reassigned through DataSource
            ' afterwards, so the loaded layout goes through the close-date filter and RefreshChart
            ' with the same rows.
            Dim ChartSource As Object = ChartControl1.DataSource

            ' With no file present, a throwaway chart with default series is saved to the current
            ' layout path and then loaded. That covers callers here that pass the current path;
            ' ChartOpen only calls after confirming its file exists.
            If System.IO.File.Exists(FileName) Then
                ChartControl1.LoadFromFile(FileName)
            Else
                ChartControl1.Series.Clear()
                Dim CreateDefault As New ChartControl
                Charts.AddDefaultSeries(CreateDefault, EntityName)
                CreateDefault.SaveToFile(Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
                CreateDefault.Dispose()
                CreateDefault = Nothing
                ChartControl1.LoadFromFile(FileName)
                LoadDropDown()
            End If

            ' A layout file that loads with no series is given the defaults and saved back to the
            ' current layout path.
            If ChartControl1.Series.Count = 0 Then
                Charts.AddDefaultSeries(ChartControl1, EntityName)
                SaveLayout()
            End If

            Me.DataSource = ChartSource
        Catch ex As Exception
            LogError.Write(ex, "Chart:LoadLayout")
            ' Rethrown after logging so ChartOpen can restore the previous layout; the other
            ' callers here catch and log it again.
            Throw ex
        End Try
    End Sub

    Public Sub ExportToImage(ByVal FileName As String, ByVal format As Drawing.Imaging.ImageFormat)
        Try
            ChartControl1.ExportToImage(FileName, format)
        Catch ex As Exception
            LogError.Write(ex, "Chart:ExportToImage")
        End Try
    End Sub

    Friend Sub LoadPreferences(ByVal PreferencesEntity As Preferences_View)
        Try
            Me.PreferencesEntity = PreferencesEntity

            ' The key has the form "<view mode>.<tab mode>.Chart.Component.Toolbar.Visible", and
            ' only the exact string "TRUE" shows the toolbar; any other value, including an empty
            ' one, hides it.
            If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible") = "TRUE" Then
                UiToolbarChart.Visible = True
            Else
                UiToolbarChart.Visible = False
            End If

            ' The drop-down is filled before the layout loads; a missing current layout file is
            ' created inside LoadLayout, which refills the list again.
            LoadDropDown()
            LoadLayout()

        Catch ex As Exception
            LogError.Write(ex, "Chart:LoadPreferences")
        End Try
    End Sub

    Private Sub ChartControl1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ChartControl1.MouseDown
        Try
            ' Only a right click opens the context menu, and the toolbar item's caption is set
            ' from the toolbar's visibility at that moment.
            If e.Button = MouseButtons.Right Then
                If UiToolbarChart.Visible = True Then
                    mnuToolbar.Text = "Hide Toolbar"
                Else
                    mnuToolbar.Text = "Show Toolbar"
                End If
                ContextMenuChart.Show(sender)
            End If

        Catch ex As Exception
            LogError.Write(ex, "ChartControl1_MouseDown")
        End Try
    End Sub

    Private Sub UiCommandManagerChart_CommandClick(ByVal sender As Object, ByVal e As CommandEventArgs) Handles UiCommandManagerChart.CommandClick
        Try

            Dim canceled As Boolean = False
            ' Listeners run before any built-in action and may cancel it through the ByRef flag.
            RaiseEvent EventCommandClick(sender, e.Command.Key, Me, canceled)
            If Not canceled Then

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

                    ' Flips the stored preference between "TRUE" and "FALSE"; the LoadPreferences
                    ' call after the Select then sets the toolbar's visibility from the new stored
                    ' value.
                    Case mnuToolbar.Key
                        If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible") = "TRUE" Then
                            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", "FALSE")
                            UiToolbarChart.Visible = True
                        Else
                            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", "TRUE")
                            UiToolbarChart.Visible = False
                        End If

                    Case mnuExport.Key
                        ChartExport()

                    Case mnuNew.Key
                        ChartNew()

                End Select
            End If
            ' Runs after every command, canceled or not. It reapplies toolbar visibility, refills
            ' the layout list and reloads the chart from the current layout file.
            LoadPreferences(Me.PreferencesEntity)
        Catch ex As Exception
            LogError.Write(ex, "Chart:UiCommandManagerChart_CommandClick")
        End Try
    End Sub
    Public Sub LoadDropDown()
        Try


            ' The selection handler is detached while the list is rebuilt, because clearing items
            ' and setting SelectedIndex would otherwise fire it and change and reload the current
            ' layout.
            If Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox IsNot Nothing Then
                RemoveHandler Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndexChanged, AddressOf Me.lstLayouts_SelectedIndexChanged
            End If

            If Me.UiCommandManagerChart.CommandBars.Count > 0 Then
                Dim comboBoxItem As Janus.Windows.EditControls.UIComboBoxItem
                CType(Me.UiToolbarChart.Commands(Me.mnuLayoutDropDown.Key).Control, Janus.Windows.EditControls.UIComboBox).ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
                If Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox IsNot Nothing Then

                    Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().DisplayMember = "Text"
                    Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().ValueMember = "Value"
                    Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().DataMember = "Value"

                End If
                ' Keeps the previous selection so it can be reused when no listed file matches the
                ' current layout.
                Dim SelectIndec As Integer = Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndex
                Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().Items.Clear()

                ' Lists only *.cht files in the entity's shared layout folder; each item's value
                ' is the full path and its text is the file name without extension.
                Dim files() As FileInfo = New DirectoryInfo(PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName)).GetFiles("*.cht")

                For Each thefile As FileInfo In files
                    ' A failure on one file is ignored so the remaining files are still listed.
                    Try
                        comboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
                        comboBoxItem.Value = thefile.FullName
                        comboBoxItem.Text = Computer.JustFileNameNoExt(thefile.FullName)
                        Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().Items.Add(comboBoxItem)
                        ' The file whose path equals the current layout path, compared
                        ' case-insensitively, becomes the selection.
                        If thefile.FullName.ToUpper = Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName).ToUpper Then
                            SelectIndec = Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().Items.Count - 1
                        End If
                    Catch ex As Exception

                    End Try
                Next

                ' Clamps a stale index to the last item. If five files were listed with the sixth
                ' selected (index 5) and only three remain, index 2 is selected; with no files the
                ' index becomes -1 and nothing is selected.
                If SelectIndec >= Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().Items.Count Then
                    Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndex = Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().Items.Count - 1
                Else
                    Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndex = SelectIndec
                End If

                Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
                Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).IsEditableControl = Janus.Windows.UI.InheritableBoolean.True


            End If

            If Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox IsNot Nothing Then
                ' The handler is attached again only after the list and selection are final.
                AddHandler Me.UiCommandManagerChart.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox().SelectedIndexChanged, AddressOf Me.lstLayouts_SelectedIndexChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadColumnDropDown")
        End Try
    End Sub
    Private Sub lstLayouts_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Me.DoubleClick
        ' Opens the designer on a double-click of the control only when DesignMode is True.
        If Me.DesignMode = True Then
            OpenDashboardDesign()
        End If
    End Sub
    Private Sub lstLayouts_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The selected item's full path becomes the current layout before it is loaded, so
            ' later saves go to that file. A missing selection raises an error that is only
            ' logged.
            Preferences.set_CurrentChartLayoutFile(HostFramework, EntityName, CStr(Me.mnuLayoutDropDown.GetUIComboBox().SelectedItem.Value))
            LoadLayout(Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
        Catch ex As Exception
            LogError.Write(ex, "lstLayouts_SelectedIndexChanged")
        End Try
    End Sub

#Region "Commands"
    Private Sub ChartExport()
        Try
            Dim sfd As SaveFileDialog = New SaveFileDialog()

            ' FilterIndex is one-based and follows the order of this filter: 1 HTML, 2 BMP, 3 MHT,
            ' 4 PDF, 5 RTF, 6 XLS, 7 XLSX. Index 4 with the "<EntityName> chart.pdf" name makes
            ' PDF the default.
            sfd.Filter = "HTML (*.html)|*.html|Image (*.bmp)|*.bmp|MHT (*.mht)|*.mht|PDF (*.pdf)|*.pdf|Rich Text (*.rtf)|*.rtf|Excel 2003 (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx"
            sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            sfd.CreatePrompt = False
            sfd.Title = "Impact Suite - Export Chart"
            sfd.FileName = EntityName & " chart.pdf"
            sfd.FilterIndex = 4

            If sfd.ShowDialog() = DialogResult.OK Then

                ' The export format comes from the filter the user picked, not from the extension
                ' typed into the file name.
                Select Case sfd.FilterIndex
                    Case 1
                        ChartControl1.ExportToHtml(sfd.FileName, Nothing)
                        Exit Select
                    Case 2
                        ChartControl1.ExportToImage(sfd.FileName, Drawing.Imaging.ImageFormat.Bmp)
                        Exit Select
                    Case 3
                        ChartControl1.ExportToMht(sfd.FileName, Nothing)
                        Exit Select
                    Case 4
                        ChartControl1.ExportToPdf(sfd.FileName, Nothing)
                        Exit Select
                    Case 5
                        ChartControl1.ExportToRtf(sfd.FileName, Nothing)
                        Exit Select
                    Case 6
                        ChartControl1.ExportToXls(sfd.FileName, Nothing)
                        Exit Select
                    Case 7
                        ChartControl1.ExportToXlsx(sfd.FileName, Nothing)
                        Exit Select
                    Case Else
                        MessageBox.Show("Unknown format", "Export", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Select
                End Select

                ' Opens the saved file with the program the system associates with its extension.
                System.Diagnostics.Process.Start(sfd.FileName)
            End If
        Catch ex As Exception

            LogError.Write(ex, "ChartExport")
        End Try

    End Sub


    Private Sub ChartPrint()
        Try
            ' Check whether it is possible to perform print operations.
            If ChartControl1.IsPrintingAvailable = False Then
                MessageBox.Show("The 'DevExpress.XtraPrinting.dll' is not found", "Error")
                Return
            End If

            ChartControl1.ShowPrintPreview()
        Catch ex As Exception
            LogError.Write(ex, "ChartPrint")
        End Try
    End Sub

    Private Sub ChartNew()
        Try
            ' The current layout is saved without confirmation before switching, so its edits are
            ' kept in its own file.
            ChartSave(False)
            Dim NewFileName As New frmNewFileName(Me.PreferencesEntity, Me.PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName), ".cht")
            NewFileName.txtLayoutName.Text = ""

            NewFileName.ShowDialog(HostApplication)
            ' Uses non-short-circuit And, so both conditions are evaluated; a blank name or a
            ' cancel leaves the current layout unchanged.
            If NewFileName.DialogResult = DialogResult.OK And NewFileName.txtLayoutName.Text <> "" Then
                ' For a name such as Sales, the current layout becomes "<shared
                ' folder>\Sales.cht".
                Me.Preferences.set_CurrentChartLayoutFile(HostFramework, EntityName, Me.PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName) & "\" & NewFileName.txtLayoutName.Text & ".cht")
                ChartControl1.Series.Clear()
                ' With the series cleared, RefreshChart adds the default series and writes them to
                ' the new current path before the explicit save below.
                RefreshChart(Me.CurrentDateRangeStart, Me.CurrentDateRangeEnd)
                SaveLayout(Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
            End If
            NewFileName.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "ChartNew")
        End Try
    End Sub

    Private Sub ChartSaveAs()

        Try
            ' The current file keeps its last state, the chart is then copied under the new name,
            ' and the copy becomes the current layout.
            ChartSave(False)
            Dim NewFileName As New frmNewFileName(Me.PreferencesEntity, Me.PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName), ".cht")
            NewFileName.txtLayoutName.Text = ""

            NewFileName.ShowDialog(HostApplication)
            If NewFileName.DialogResult = DialogResult.OK And NewFileName.txtLayoutName.Text <> "" Then
                ChartControl1.SaveToFile(Me.PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName) & "\" & NewFileName.txtLayoutName.Text & ".cht")
                Me.Preferences.set_CurrentChartLayoutFile(HostFramework, EntityName, Me.PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName) & "\" & NewFileName.txtLayoutName.Text & ".cht")
                SaveLayout(Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
            End If
            NewFileName.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "ChartSaveAs")
        End Try

    End Sub

    ''' <summary>
    ''' Writes to the current layout path; the confirmation box appears only when called from the
    ''' Save command.
    ''' </summary>
    Private Sub ChartSave(ByVal showConfirm As Boolean)
        Try
            ChartControl1.SaveToFile(Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
            If showConfirm Then
                MessageBox.Show("The chart layout file has been saved." & vbCr & vbCr & Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName), "Layout", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

            LogError.Write(ex, "ChartSave")
        End Try
    End Sub

    Private Sub ChartOpen(ByVal filename As String)
        Try
            ' An empty or missing path opens a file dialog in the shared layout folder, and
            ' cancelling leaves the chart untouched.
            If System.IO.File.Exists(filename) = False Then
                Dim dlg As New OpenFileDialog
                Dim strExtension As String = "cht"
                dlg.Filter = "Gallanex Chart Template (*." & strExtension & ")|*." & strExtension & "| All Files (*.*)|*.*"
                dlg.InitialDirectory = PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName)
                dlg.Title = "Impact Suite - Open Layout"
                If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    filename = dlg.FileName
                Else
                    Exit Sub
                End If
            End If
            If System.IO.File.Exists(filename) Then
                Try
                    ' The new path becomes the current layout only after LoadLayout succeeds, so a
                    ' failed load does not change the stored preference.
                    LoadLayout(filename)
                    Me.Preferences.set_CurrentChartLayoutFile(HostFramework, EntityName, filename)
                Catch ex As Exception
                    ' Reloads the still-current layout so the chart is not left half-loaded, then
                    ' reports the error text.
                    ChartControl1.LoadFromFile(Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
                    MessageBox.Show("Error loading the layout file." & vbCr & vbCr & ex.Message, "Layout", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

        Catch ex As Exception
            LogError.Write(ex, "ChartOpen")
        End Try
    End Sub

    Private Sub OpenDashboardDesign()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The designer receives a copy of the chart, so edits made in it do not touch this
            ' control's chart directly.
            Dim DesignChart As ChartControl = CType(ChartControl1.Clone(), ChartControl)
            Dim DashoardDesigner As New frmDashboardDesigner(HostApplication,
                                                              HostFramework,
                                                              Nothing,
                                                              Me.EntityName,
                                                              String.Empty,
                                                              String.Empty,
                                                              String.Empty,
                                                              Nothing,
                                                              DesignChart,
                                                              GallanexEnumorators.DesignModeDashboard.Chart,
                                                              ComponentStyle.Chart,
                                                              Preferences.CurrentChartLayoutFile(HostFramework, EntityName),
                                                              String.Empty,
                                                              String.Empty,
                                                              CurrentDateRangeStart,
                                                              CurrentDateRangeEnd,
                                                              Me.DataSource)


            ' Only an OK result reloads the chart, from the current layout path that was also
            ' passed to the designer.
            If DashoardDesigner.ShowDialog(Me) = DialogResult.OK Then

                LoadLayout()

                ' A chart left with no data after the reload asks the owning view to refresh its
                ' list, passing False for the options-UI flag.
                If Me.ChartControl1.DataSource Is Nothing Then
                    Me.usrViewGeneric.RefreshList(False)
                End If
            End If
            ' Both the form and the cloned chart are disposed whatever the dialog result.
            DashoardDesigner.Dispose()
            DesignChart.Dispose()


        Catch ex As Exception
            LogError.Write(ex, "DashboardDesign")
        End Try
    End Sub

#End Region
#Region "Chart Events"

    Private Sub chartControl1_ObjectHotTracked(ByVal sender As Object, ByVal e As HotTrackEventArgs) Handles ChartControl1.ObjectHotTracked
        Try
            ' Shows a hand cursor only while the pointer is over a series point, hinting that the
            ' point can be clicked.
            If e.HitInfo.SeriesPoint IsNot Nothing Then
                Me.Cursor = Cursors.Hand
            Else
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            LogError.Write(ex, "chartControl1_ObjectHotTracked")
        End Try
    End Sub

    Private Sub chartControl1_ObjectSelected(ByVal sender As Object, ByVal e As HotTrackEventArgs) Handles ChartControl1.ObjectSelected
        Try
            Dim point As SeriesPoint = TryCast(e.AdditionalObject, SeriesPoint)
            If point IsNot Nothing Then

                ' The argument is trimmed text, so a point whose argument is " West " produces a
                ' filter value of "West".
                Dim Argument As String = point.Argument.ToString.Trim
                Dim Series As SeriesBase = ChartControl1.Series(0)

                ' The filter always uses the first series' argument member with a String type and
                ' an Equal condition, even when the clicked point belongs to another series.
                Dim datafilter As New DataFilter(Series.ArgumentDataMember, "System.String", DevExpress.XtraCharts.DataFilterCondition.Equal, Argument)
                RaiseEvent EventChartSeriesPointSelected(EntityName, ChartControl1, point, datafilter)
            End If
        Catch ex As Exception
            LogError.Write(ex, "chartControl1:ObjectSelected")
        End Try
    End Sub

#End Region
#Region "Pivot region"
    Private Sub PIVOT_chartControl1_ObjectSelected(ByVal sender As Object, ByVal e As HotTrackEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "chartControl1_ObjectSelected")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first field in list order whose AreaIndex equals areaIndex, or Nothing when none
    ''' matches or the scan fails.
    ''' </summary>
    Private Function GetFieldByAreaIndex(fields As List(Of PivotGridField), areaIndex As Integer) As PivotGridField
        Try
            For Each field As PivotGridField In fields
                If field.AreaIndex = areaIndex Then
                    Return field
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "GetFieldByAreaIndex")
        End Try
        Return Nothing
    End Function
#End Region

    Private Sub sss() Handles ChartControl1.DoubleClick
    End Sub
    ''' <summary>
    ''' A second MouseDown handler alongside ChartControl1_MouseDown; its Try block is empty, so the
    ''' right-click menu comes from the first handler.
    ''' </summary>
    Private Sub chartControl1_MouseDown2(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ChartControl1.MouseDown

        Try
        Catch ex As Exception
            LogError.Write(ex, "chartControl1:DrillDown")
        End Try
    End Sub

End Class
