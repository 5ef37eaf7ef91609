' Shows a DevExpress pivot grid whose field layout is kept in layout files on disk, with one file
' marked current per host framework and entity in the impact preferences. Construction stores the
' host objects, then LoadPreferences sets toolbar visibility, fills the layout drop-down from the
' shared layouts folder and restores the current layout, creating it with default fields when the
' file is missing. Toolbar and context menu commands first pass through a shared event that a
' listener may cancel, then save, open, duplicate, export, print or open the designer. Every path
' that switches to another layout file first saves the grid to the current file, so edits go to
' the old file before the path changes. Most errors are written to the log and not passed on.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Gallanex.Common.Dashboards
Imports System.IO
Imports Janus.Data
Imports System.Data.SqlClient
Imports DevExpress.Utils
Public Class usrPivotGeneric
    ''' <summary>
    ''' canceled is passed ByRef, so a handler can set it to True to skip the control's own handling
    ''' of that command key.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal CommandKey As String, ByVal usrPivotGeneric As usrPivotGeneric, ByRef canceled As Boolean)
    ''' <summary>
    ''' Shared, so one subscription receives commands from every instance; the instance that raised
    ''' it arrives as the third argument.
    ''' </summary>
    Public Shared Event EventCommandClick As EventHandlerCommand

#Region " Variables "
    ''' <summary>
    ''' Passed as the owner window to the name dialogs in PivotNew and PivotSaveAs.
    ''' </summary>
    Dim HostApplication As Object
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Holds the current layout file path, read and written through CurrentPivotLayoutFile keyed by
    ''' framework and entity name.
    ''' </summary>
    Dim Preferences As Classes.Preferences_Impact
    ''' <summary>
    ''' Assigned only in LoadPreferences; it supplies the toolbar flag and the shared layouts
    ''' folder.
    ''' </summary>
    Dim PreferencesEntity As Classes.Preferences_View
    ''' <summary>
    ''' View and tab mode form the preference key prefix, e.g. a view mode and tab mode give
    ''' "&lt;view&gt;.&lt;tab&gt;.Pivot.Component.Toolbar.Visible".
    ''' </summary>
    Dim EntityViewMode As GallanexEnumorators.EntityViewMode
    Dim EntityTabMode As GallanexEnumorators.EntityTabMode
    ''' <summary>
    ''' Kept only to be handed on to RefreshPivot and the dashboard designer; empty until set.
    ''' </summary>
    Dim _CurrentDateRangeStart As String = String.Empty
    Dim _CurrentDateRangeEnd As String = String.Empty
    Dim EntityName As String
#End Region

#Region " Properties "
    ''' <summary>
    ''' Shadows hides the base member. Get casts the grid's source, so it is Nothing when no source
    ''' is bound.
    ''' </summary>
    Public Shadows Property DataSource() As DataTable
        Get
            Return CType(Me.PivotGridControl1.DataSource, DataTable)
        End Get
        Set(ByVal value As DataTable)
            Try
                Me.PivotGridControl1.DataSource = value
                ' A non-null table goes through RefreshPivot with the stored date range, which
                ' adds default fields if the grid has none; a null table only repaints.
                If value IsNot Nothing Then
                    Me.RefreshPivot(Me.CurrentDateRangeStart, Me.CurrentDateRangeEnd)
                Else
                    Me.PivotGridControl1.Refresh()
                End If
            Catch ex As Exception
                ' The error is logged, not rethrown, so callers cannot tell that binding failed.
                LogError.Write(ex, "Impact Pivot: DataSource()")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' The setters only store the value; they do not refresh the grid.
    ''' </summary>
    Public Property CurrentDateRangeStart() As String
        Get
            Return _CurrentDateRangeStart
        End Get
        Set(ByVal value As String)
            _CurrentDateRangeStart = value
        End Set
    End Property
    Public Property CurrentDateRangeEnd() As String
        Get
            Return _CurrentDateRangeEnd
        End Get
        Set(ByVal value As String)
            _CurrentDateRangeEnd = value
        End Set
    End Property
#End Region

#Region " Initialisation "
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal EntityName As String, ByVal Preferences As Classes.Preferences_Impact, ByVal PreferencesEntity As Classes.Preferences_View, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.Preferences = Preferences
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        ' Forces list-only style so the user can pick an existing layout name but not type one.
        CType(Me.UiToolbarPivot.Commands.Item(Me.mnuLayoutDropDown.Key).Control, Janus.Windows.EditControls.UIComboBox).ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        ' Must run last: it reads the view and tab modes and reaches LoadLayout, which needs
        ' HostFramework, Preferences and EntityName set above.
        LoadPreferences(PreferencesEntity)
    End Sub
#End Region

#Region " Pivot Functions "
    Public Sub RefreshPivot(ByVal CurrentDateRangeStart As String, ByVal CurrentDateRangeEnd As String)
        Try
            Me.CurrentDateRangeStart = CurrentDateRangeStart
            Me.CurrentDateRangeEnd = CurrentDateRangeEnd
            ' A grid with no fields gets default series, which are saved to the current layout
            ' file; the drop-down is then rebuilt so a newly written file shows in it.
            If Me.PivotGridControl1.Fields.Count = 0 Then
                Dashboards.Pivot.AddDefaultSeries(PivotGridControl1, EntityName)
                SaveLayout()
                LoadDropDown()
            End If
            Me.PivotGridControl1.Refresh()
        Catch ex As Exception
            LogError.Write(ex, "Pivot:RefreshPivot")
        End Try
    End Sub
    Public Sub SaveLayout()
        ' Writes to whichever file Preferences marks current for this framework and entity.
        SaveLayout(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
    End Sub
    Public Sub SaveLayout(ByVal FileName As String)
        Try
            Me.PivotGridControl1.SaveLayoutToXml(FileName, OptionsLayoutBase.FullLayout)
        Catch ex As Exception
            LogError.Write(ex, "Pivot:SaveLayout")
        End Try
    End Sub
    Public Sub LoadLayout()
        ' Nothing is loaded unless the framework is logged on, and the grid keeps its present
        ' fields.
        If Me.HostFramework.IsLoggedOn Then LoadLayout(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
    End Sub
    Private Sub LoadLayout(ByVal FileName As String)
        Try
            ' The bound table is held here and bound again below, so the restored or rebuilt
            ' fields are applied to the same data.
            Dim DataSource As DataTable = Me.DataSource
            If File.Exists(FileName) Then
                Me.PivotGridControl1.RestoreLayoutFromXml(FileName, OptionsLayoutBase.FullLayout)
            Else
                ' A missing file is replaced: fields are cleared, defaults added and then saved to
                ' the current path, so the file exists afterwards.
                Me.PivotGridControl1.Fields.Clear()
                Dashboards.Pivot.AddDefaultSeries(PivotGridControl1, EntityName)
                Me.PivotSave(False)
            End If
            ' Re-binding runs the DataSource setter; as fields now exist, RefreshPivot only
            ' repaints instead of adding defaults.
            Me.DataSource = DataSource
            DataSource = Nothing
        Catch ex As Exception
            LogError.Write(ex, "Pivot:LoadLayout")
            ' Unlike the other methods, the error is passed on after logging; every caller shown
            ' catches and logs it in turn.
            Throw ex
        End Try
    End Sub
    Public Sub ExportToImage(ByVal FileName As String)
        Try
            Me.PivotGridControl1.ExportToImage(FileName)
        Catch ex As Exception
            LogError.Write(ex, "Pivot:ExportToImage")
        End Try
    End Sub
#End Region

#Region " Preferences "
    Friend Sub LoadPreferences(ByVal PreferencesEntity As Classes.Preferences_View)
        Try
            Me.PreferencesEntity = PreferencesEntity
            ' The toolbar is shown only when the stored flag equals "TRUE"; any other value hides
            ' it.
            If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible") = "TRUE" Then
                Me.UiToolbarPivot.Visible = True
            Else
                Me.UiToolbarPivot.Visible = False
            End If
            ' The drop-down is filled before the layout is loaded, so the list reflects files
            ' already in the shared folder.
            LoadDropDown()
            LoadLayout()
        Catch ex As Exception
            LogError.Write(ex, "Pivot:LoadPreferences")
        End Try
    End Sub
#End Region

#Region " Toolbar "
    ''' <summary>
    ''' Although named for a click, this handles MouseDown; only the right button opens the menu,
    ''' whose toggle text follows the toolbar's visibility.
    ''' </summary>
    Private Sub PivotGridControl1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PivotGridControl1.MouseDown
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                If Me.UiToolbarPivot.Visible Then Me.mnuToolbar.Text = "Hide Toolbar" Else Me.mnuToolbar.Text = "Show Toolbar"
                Me.ContextMenuPivot.Show(sender)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotGridControl1_MouseClick")
        End Try
    End Sub
    ''' <summary>
    ''' The shared event is raised first. Afterwards the layout list is always refilled, even when
    ''' no command ran, and the grid's current layout is left as it is.
    ''' </summary>
    Private Sub UiCommandManagerPivot_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManagerPivot.CommandClick
        Try
            ' Stays False unless a handler of the shared event sets it; with no handlers
            ' RaiseEvent does nothing and the built-in command runs.
            Dim canceled As Boolean
            Dim FoundCaptured As Boolean = False
            RaiseEvent EventCommandClick(sender, e.Command.Key, Me, canceled)
            If Not canceled Then
                Select Case e.Command.Key
                    Case mnuDesign.Key
                        OpenDashboardDesign()
                    Case mnuNew.Key
                        ' PivotNew only changes the current file path; the reload then finds the
                        ' file missing and creates it with default fields.
                        PivotNew()
                        LoadLayout()
                    Case mnuPrint.Key
                        PivotPrint()
                    Case mnuOpen.Key
                        ' An empty name fails File.Exists inside PivotOpen, so the user is asked
                        ' to pick a file.
                        PivotOpen("")
                    Case mnuSave.Key
                        PivotSave(True)
                    Case mnuDuplicate.Key
                        PivotSaveAs()
                    Case mnuToolbar.Key
                        ' The flag is stored and the toolbar shown or hidden at once.
                        If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible") = "TRUE" Then
                            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible", "FALSE")
                            Me.UiToolbarPivot.Visible = False
                        Else
                            Me.PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible", "TRUE")
                            Me.UiToolbarPivot.Visible = True
                        End If
                    Case mnuExport.Key
                        PivotExport()
                End Select
            End If
            LoadDropDown()

        Catch ex As Exception
            LogError.Write(ex, "Pivot:UiCommandManagerPivot_CommandClick")
        End Try
    End Sub
    ''' <summary>
    ''' The selection handler is detached while items are rebuilt and reattached at the end, so
    ''' clearing and reselecting does not save and switch layouts.
    ''' </summary>
    Public Sub LoadDropDown()
        Try
            If Not Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox Is Nothing Then
                RemoveHandler Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf lstLayouts_SelectedIndexChanged
            End If
            ' The list is rebuilt only when the command manager has toolbars.
            If Me.UiCommandManagerPivot.CommandBars.Count > 0 Then
                CType(Me.UiToolbarPivot.Commands.Item(Me.mnuLayoutDropDown.Key).Control, Janus.Windows.EditControls.UIComboBox).ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
                If Not Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox Is Nothing Then
                    Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.DisplayMember = "Text"
                    Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.ValueMember = "Value"
                    Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.DataMember = "Value"
                End If
                ' The previous selection is the fallback if the current layout file is not among
                ' the files found.
                Dim index As Integer = Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex
                Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.Items.Clear()
                ' Each *.piv file in the shared folder becomes an item whose text is the file name
                ' without extension and whose value is the full path.
                For Each pivotFile As System.IO.FileInfo In New System.IO.DirectoryInfo(Me.PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName)).GetFiles("*.piv")
                    ' A file that fails here is left out of the list and the loop continues.
                    Try
                        Dim UIComboBoxItem As New Janus.Windows.EditControls.UIComboBoxItem
                        UIComboBoxItem.Value = pivotFile.FullName
                        UIComboBoxItem.Text = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(pivotFile.FullName)
                        Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.Items.Add(UIComboBoxItem)
                        ' Paths are compared in upper case, so a current path ending "b.PIV" still
                        ' selects the item for "B.piv"; with files A.piv and B.piv the index
                        ' becomes 1.
                        If pivotFile.FullName.ToUpper = Me.Preferences.CurrentPivotLayoutFile(HostFramework, EntityName).ToUpper Then
                            index = Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                        End If
                    Catch ex As Exception

                    End Try
                Next
                ' If files were removed and the old index is past the end, the last item is
                ' selected; with an empty list this sets -1, meaning no selection.
                If index >= Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.Items.Count Then
                    Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                Else
                    Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = index
                End If
                CType(Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox, Janus.Windows.EditControls.UIComboBox).ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
                Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).IsEditableControl = Janus.Windows.UI.InheritableBoolean.True
            End If
            If Not Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox Is Nothing Then
                AddHandler Me.UiCommandManagerPivot.Commands(Me.mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf lstLayouts_SelectedIndexChanged
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadColumnDropDown")
        End Try
    End Sub
    Private Sub lstLayouts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OpenDashboardDesign()
    End Sub
    ''' <summary>
    ''' Order matters: the grid is saved to the old current file before the path changes; doing it
    ''' after would overwrite the chosen file with the old layout.
    ''' </summary>
    Private Sub lstLayouts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.PivotSave(False)
            Me.Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = CType(Me.mnuLayoutDropDown.GetUIComboBox.SelectedItem.Value, String)
            Me.LoadLayout(Me.Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
        Catch ex As Exception
            LogError.Write(ex, "cboLayoutsGridEx_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' FilterIndex is 1-based; 4 selects PDF to match the default name, and each case matches the
    ''' filter's position.
    ''' </summary>
    Private Sub PivotExport()
        Try
            Dim dialog As New System.Windows.Forms.SaveFileDialog
            dialog.Filter = "HTML (*.html)|*.html|Image (*.bmp)|*.bmp|MHT (*.mht)|*.mht|PDF (*.pdf)|*.pdf|Rich Text (*.rtf)|*.rtf|Excel 2003 (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx"
            dialog.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            dialog.CreatePrompt = False
            dialog.Title = "Impact Suite - Export Pivot"
            dialog.FileName = EntityName & " Pivot.pdf"
            dialog.FilterIndex = 4
            If dialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Select Case dialog.FilterIndex
                    Case 1
                        Me.PivotGridControl1.ExportToHtml(dialog.FileName)
                    Case 2
                        Me.PivotGridControl1.ExportToImage(dialog.FileName)
                    Case 3
                        Me.PivotGridControl1.ExportToMht(dialog.FileName)
                    Case 4
                        Me.PivotGridControl1.ExportToPdf(dialog.FileName)
                    Case 5
                        Me.PivotGridControl1.ExportToRtf(dialog.FileName)
                    Case 6
                        Me.PivotGridControl1.ExportToXls(dialog.FileName)
                    Case 7
                        Me.PivotGridControl1.ExportToXlsx(dialog.FileName)
                    Case Else
                        System.Windows.Forms.MessageBox.Show("Unknown format", "Export", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                End Select
                ' Opens the exported file with the program Windows associates with its extension.
                System.Diagnostics.Process.Start(dialog.FileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotExport")
        End Try
    End Sub
    Private Sub PivotPrint()
        Try
            ' Printing and preview need the DevExpress printing library; without it only a message
            ' is shown.
            If Not PivotGridControl1.IsPrintingAvailable Then
                System.Windows.Forms.MessageBox.Show("The 'DevExpress.XtraPrinting.dll' is not found", "Error")
            Else
                PivotGridControl1.ShowPrintPreview()
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotPrint")
        End Try
    End Sub
    Private Sub PivotNew()
        Try
            ' The current layout is saved first so its edits are not lost when the path moves to
            ' the new name.
            PivotSave(False)
            Using dialog As New frmNewFileName(Me.PreferencesEntity, PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName))
            dialog.txtLayoutName.Text = ""
            dialog.ShowDialog(HostApplication)
            ' On cancel or an empty name the current path is unchanged, so the LoadLayout that
            ' follows reloads the file just saved.
            If dialog.DialogResult = Windows.Forms.DialogResult.OK And dialog.txtLayoutName.Text <> "" Then
                Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) & "\" & dialog.txtLayoutName.Text & ".piv"
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "PivotNew")
        End Try
    End Sub
    Private Sub PivotSaveAs()
        Try
            ' Saving first keeps the old file up to date; the grid is then written again under the
            ' new name in the shared folder, which becomes current.
            PivotSave(False)
            Using dialog As New frmNewFileName(Me.PreferencesEntity, PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName))
            dialog.txtLayoutName.Text = ""
            dialog.ShowDialog(HostApplication)
            If dialog.DialogResult = Windows.Forms.DialogResult.OK And dialog.txtLayoutName.Text <> "" Then
                PivotGridControl1.SaveLayoutToXml(PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) & "\" & dialog.txtLayoutName.Text & ".piv", OptionsLayoutBase.FullLayout)
                Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) & "\" & dialog.txtLayoutName.Text & ".piv"
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "PivotSaveAs")
        End Try
    End Sub
    ''' <summary>
    ''' showConfirm is True only for the Save command; the implicit saves before switching layouts
    ''' are silent.
    ''' </summary>
    Private Sub PivotSave(ByVal showConfirm As Boolean)
        Try
            Me.PivotGridControl1.SaveLayoutToXml(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), OptionsLayoutBase.FullLayout)
            If showConfirm Then System.Windows.Forms.MessageBox.Show("The layout file has been saved." & vbCr & vbCr & Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), "Layout", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
        Catch ex As Exception
            LogError.Write(ex, "PivotSave")
        End Try
    End Sub
    Private Sub PivotOpen(ByVal filename As String)
        Try
            ' The current layout is saved before anything else, even if the user then cancels the
            ' dialog.
            PivotSave(False)
            ' A name that is not an existing file opens the dialog; cancelling returns with the
            ' grid and current path unchanged.
            If Not File.Exists(filename) Then
                Dim dialog As New System.Windows.Forms.OpenFileDialog()
                Dim extension As String = "piv"
                dialog.Filter = "Gallanex Pivot Template (*." & extension & ")|*." & extension & "| All Files (*.*)|*.*"
                dialog.InitialDirectory = Me.PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName)
                dialog.Title = "Impact Suite - Open Layout"
                If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    filename = dialog.FileName
                Else
                    Return
                End If
            End If

            ' Checked again because the name may come straight from the argument or from the
            ' dialog.
            If System.IO.File.Exists(filename) Then
                Try
                    Me.PivotGridControl1.RestoreLayoutFromXml(filename, OptionsLayoutBase.FullLayout)
                    ' The current path is updated only after a successful restore.
                    Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = filename
                Catch ex2 As Exception
                    ' As the path is still the previous one, this puts back the last good layout
                    ' before reporting the error.
                    Me.PivotGridControl1.RestoreLayoutFromXml(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), OptionsLayoutBase.FullLayout)
                    System.Windows.Forms.MessageBox.Show("Error loading the layout file." & vbCr & vbCr & ex2.Message, "Layout", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotOpen")
        End Try
    End Sub
    ''' <summary>
    ''' The designer receives the current layout file, date range and bound table; on OK the layout
    ''' is reloaded from the current file, and other results leave the grid as it was.
    ''' </summary>
    Private Sub OpenDashboardDesign()
        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim DashboardDesigner As New Dashboards.frmDashboardDesigner(Me.HostFramework, Nothing, Me.EntityName, String.Empty, String.Empty, String.Empty, Nothing, _
                                             Nothing, GallanexEnumorators.DesignModeDashboard.Designing, GallanexEnumorators.ComponentStyle.Pivot, String.Empty, Me.Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), String.Empty, Me.CurrentDateRangeStart, Me.CurrentDateRangeEnd, Me.DataSource)
            If DashboardDesigner.ShowDialog(Me.FindForm) = DialogResult.OK Then
                Me.LoadLayout()
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardDesign")
        End Try
    End Sub
#End Region

End Class
