' Hosts a pivot grid that shows a DataTable and lets the user keep several saved grid layouts as
' .piv XML files in a shared folder per entity. The layout in use is whatever path
' Preferences.CurrentPivotLayoutFile returns, and almost every operation reads or writes that one
' path: saving, opening, new, duplicate, the layout drop-down and the designer hand-off. The
' constructor stores the host objects, then LoadPreferences applies toolbar visibility, fills the
' drop-down and restores the current layout. Toolbar and context-menu commands go first through
' the shared EventCommandClick event, which can cancel them, then to the private Pivot* routines,
' and the drop-down is rebuilt after every command.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevComponents.DotNetBar
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports System.Data
Imports System.Diagnostics
Imports Janus.Windows.UI.CommandBars
Imports System.ComponentModel


Public Class usrPivotGeneric

    ''' <summary>
    ''' The ByRef canceled flag lets any subscriber stop the built-in handling of a command;
    ''' CommandKey is the Janus command key that was clicked.
    ''' </summary>
    Public Delegate Sub EventHandlerCommand(ByVal sender As System.Object, ByVal CommandKey As String, ByVal usrPivotGeneric As usrPivotGeneric, ByRef canceled As Boolean)

    ''' <summary>
    ''' Shared, so a subscriber hears commands from every instance of this control and can tell them
    ''' apart by the usrPivotGeneric argument.
    ''' </summary>
    Public Shared Event EventCommandClick As EventHandlerCommand

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Source of the current layout file path, looked up per HostFramework and EntityName, which
    ''' every save and load goes through.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Supplies the shared layout folder and the toolbar-visibility setting; it is assigned in
    ''' LoadPreferences, not in the constructor.
    ''' </summary>
    Private PreferencesEntity As Preferences_View
    Private EntityName As String
    Private EntityViewMode As GallanexEnumorators.EntityViewMode
    Private EntityTabMode As GallanexEnumorators.EntityTabMode

    Public Property DataSource() As DataTable
        Get
            Return PivotGridControl1.DataSource
        End Get
        Set(ByVal value As DataTable)
            Try
                ' A table with no rows is treated like no data for the grid, but it still triggers
                ' RefreshPivot, so default fields can be added even when there is nothing to show;
                ' a Nothing table only clears and repaints.
                If Value IsNot Nothing Then
                    If Value.Rows.Count > 0 Then
                        PivotGridControl1.DataSource = Value
                    Else
                        PivotGridControl1.DataSource = Nothing
                    End If
                    If Value IsNot Nothing Then
                        ' Uses the stored date range, so assigning DataSource alone re-runs the
                        ' refresh with whatever range was last passed to RefreshPivot.
                        RefreshPivot(CurrentDateRangeStart, CurrentDateRangeEnd)
                    End If
                Else
                    PivotGridControl1.DataSource = Nothing
                    PivotGridControl1.Refresh()
                End If
            Catch ex As Exception
                LogError.Write(ex, "Impact Pivot: DataSource()")
            End Try
        End Set
    End Property

    Private _CurrentDateRangeStart As String = String.Empty
    Public Property CurrentDateRangeStart() As String
        Get
            Return _CurrentDateRangeStart
        End Get
        Set(ByVal value As String)
            _CurrentDateRangeStart = value
        End Set
    End Property
    Private _CurrentDateRangeEnd As String = String.Empty
    Public Property CurrentDateRangeEnd() As String
        Get
            Return _CurrentDateRangeEnd
        End Get
        Set(ByVal value As String)
            _CurrentDateRangeEnd = value
        End Set
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal EntityName As String, _
                    ByVal Preferences As Preferences_Impact, _
                    ByVal PreferencesEntity As Preferences_View, _
                    ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                    ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.Preferences = Preferences
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode

        ' Forces the layout combo to pick-only so a user cannot type a file name that does not
        ' exist.
        CType(Me.UiToolbarPivot.Commands(mnuLayoutDropDown.Key).Control, Janus.Windows.EditControls.UIComboBox).ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList

        ' Must run last: LoadPreferences sets PreferencesEntity, which LoadDropDown needs for the
        ' folder path, before it fills the list and restores the layout.
        LoadPreferences(PreferencesEntity)
    End Sub

    ''' <summary>
    ''' Stores the range so later DataSource assignments and the designer reuse it; beyond that the
    ''' range is not applied to the grid here.
    ''' </summary>
    Public Sub RefreshPivot(ByVal CurrentDateRangeStart As String, ByVal CurrentDateRangeEnd As String)
        Try
            Me.CurrentDateRangeStart = CurrentDateRangeStart
            Me.CurrentDateRangeEnd = CurrentDateRangeEnd

            'Load default series if required
            If PivotGridControl1.Fields.Count = 0 Then
                Dashboards.Pivot.AddDefaultSeries(PivotGridControl1, EntityName)
                SaveLayout()
                LoadDropDown()
            End If
            PivotGridControl1.Refresh()
        Catch ex As Exception
            LogError.Write(ex, "Pivot:RefreshPivot")
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the current layout path, overwriting whatever file that preference points at.
    ''' </summary>
    Public Sub SaveLayout()
        SaveLayout(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
    End Sub

    Public Sub SaveLayout(ByVal FileName As String)
        Try
            PivotGridControl1.SaveLayoutToXml(FileName, DevExpress.Utils.OptionsLayoutBase.FullLayout)
        Catch ex As Exception
            LogError.Write(ex, "Pivot:SaveLayout")
        End Try
    End Sub

    Public Sub LoadLayout()
        ' Does nothing while the framework is logged off, so the grid keeps its present fields.
        If HostFramework.IsLoggedOn Then LoadLayout(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
    End Sub

    Private Sub LoadLayout(ByVal FileName As String)
        Try
            Dim mi As DataTable
            ' Restoring a layout can disturb the bound data, so the table is held here and
            ' reassigned afterwards; that reassignment goes through the DataSource setter and so
            ' also runs RefreshPivot.
            mi = DataSource

            If System.IO.File.Exists(FileName) Then
                PivotGridControl1.RestoreLayoutFromXml(FileName, DevExpress.Utils.OptionsLayoutBase.FullLayout)
            Else

                'Clear any series
                PivotGridControl1.Fields.Clear()

                'Load default series if required
                Dashboards.Pivot.AddDefaultSeries(PivotGridControl1, EntityName)

                'Save it
                PivotSave(False)
            End If

            DataSource = mi
            mi = Nothing

        Catch ex As Exception
            LogError.Write(ex, "Pivot:LoadLayout")
            ' Rethrown after logging, so callers such as LoadPreferences and the drop-down handler
            ' also see the failure and stop their own steps.
            Throw ex
        End Try
    End Sub

    Public Sub ExportToImage(ByVal FileName As String)
        Try
            PivotGridControl1.ExportToImage(FileName)
        Catch ex As Exception
            LogError.Write(ex, "Pivot:ExportToImage")
        End Try
    End Sub

    Friend Sub LoadPreferences(ByVal PreferencesEntity As Preferences_View)
        Try
            Me.PreferencesEntity = PreferencesEntity

            ' The key is the view mode name, a dot, the tab mode name, then
            ' ".Pivot.Component.Toolbar.Visible"; only the exact string "TRUE" shows the toolbar,
            ' and any other value, including a missing one, hides it.
            If Me.PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible") = "TRUE" Then
                UiToolbarPivot.Visible = True
            Else
                UiToolbarPivot.Visible = False
            End If

            LoadDropDown()
            LoadLayout()

        Catch ex As Exception
            LogError.Write(ex, "Pivot:LoadPreferences")
        End Try
    End Sub
    ''' <summary>
    ''' Bound to MouseDown despite its name; the menu text is set on each right-click so it always
    ''' offers the opposite of the toolbar's present state.
    ''' </summary>
    Private Sub PivotGridControl1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PivotGridControl1.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                If UiToolbarPivot.Visible Then
                    mnuToolbar.Text = "Hide Toolbar"
                Else
                    mnuToolbar.Text = "Show Toolbar"
                End If
                ContextMenuPivot.Show(PivotGridControl1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotGridControl1_MouseClick")
        End Try
    End Sub

    Private Sub UiCommandManagerPivot_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManagerPivot.CommandClick
        Dim bCancel As Boolean
        Try
            Dim abort As Boolean = False

            'Call out to notify any other user controls
            RaiseEvent EventCommandClick(sender, e.Command.Key, Me, bCancel)

            If bCancel = False Then
                Select Case e.Command.Key
                    Case Me.mnuDesign.Key
                        OpenDashboardDesign()
                    Case Me.mnuNew.Key
                        PivotNew()
                    Case Me.mnuPrint.Key
                        PivotPrint()
                    Case Me.mnuOpen.Key
                        PivotOpen("")
                    Case Me.mnuSave.Key
                        PivotSave(True)
                    Case Me.mnuDuplicate.Key
                        PivotSaveAs()
                    Case Me.mnuToolbar.Key
                        ' Flips the same preference key that LoadPreferences reads, so the choice
                        ' survives the next load of this view and tab.
                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible") = "TRUE" Then
                            PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible", "FALSE")
                            UiToolbarPivot.Visible = False
                        Else
                            PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible", "TRUE")
                            UiToolbarPivot.Visible = True
                        End If
                    Case Me.mnuExport.Key
                        PivotExport()
                    Case Me.mnuNew.Key
                        PivotNew()
                End Select
            End If
            ' This runs after every command, even a cancelled one. It reloads the drop-down so new
            ' layout files appear, and leaves the grid's current layout as it is.
            LoadDropDown()
        Catch ex As Exception
            LogError.Write(ex, "Pivot:UiCommandManagerPivot_CommandClick")
        End Try
    End Sub

    Public Sub LoadDropDown()
        Try
            ' The selection handler is detached while the list is rebuilt; otherwise clearing and
            ' setting SelectedIndex would fire it and switch or overwrite layouts. Detaching first
            ' also keeps the AddHandler at the end from adding a second subscription on repeat
            ' calls.
            If UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox() IsNot Nothing Then
                RemoveHandler UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf lstLayouts_SelectedIndexChanged
            End If
            If UiCommandManagerPivot.CommandBars.Count > 0 Then
                CType(Me.UiToolbarPivot.Commands(mnuLayoutDropDown.Key).Control, Janus.Windows.EditControls.UIComboBox).ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList

                If UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox() IsNot Nothing Then
                    UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.DisplayMember = "Text"
                    UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.ValueMember = "Value"
                    UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.DataMember = "Value"
                End If

                ' Keeps the old position as a fallback in case no file in the folder matches the
                ' current layout path.
                Dim SelIndex As Integer = UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex
                UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Clear()
                Dim directoryToSearch As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName))
                ' Only *.piv files in the shared folder are listed; a file that fails to turn into
                ' an item is skipped silently.
                Dim filesInDirectory() As System.IO.FileInfo = directoryToSearch.GetFiles("*.piv")
                For Each fileinfo As IO.FileInfo In filesInDirectory
                    Try
                        Dim cbItem As New Janus.Windows.EditControls.UIComboBoxItem()
                        cbItem.Value = fileinfo.FullName
                        cbItem.Text = Computer.JustFileNameNoExt(fileinfo.FullName)
                        UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Add(cbItem)
                        ' Case-insensitive path comparison, so a match selects the current layout
                        ' file even if stored casing differs.
                        If fileinfo.FullName.ToUpper = Preferences.CurrentPivotLayoutFile(HostFramework, EntityName).ToUpper Then
                            SelIndex = UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                        End If
                    Catch ex As Exception

                    End Try

                Next
                ' Clamps a stale index: with 3 files and an old index of 5, the last item (index
                ' 2) is chosen; with no files it becomes -1, meaning no selection.
                If SelIndex >= UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count Then
                    UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.Items.Count - 1
                Else
                    UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndex = SelIndex
                End If
                UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
                UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).IsEditableControl = Janus.Windows.UI.InheritableBoolean.True
            End If

            If UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox() IsNot Nothing Then
                AddHandler UiCommandManagerPivot.Commands(mnuLayoutDropDown.Key).GetUIComboBox.SelectedIndexChanged, AddressOf lstLayouts_SelectedIndexChanged
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadColumnDropDown")
        End Try
    End Sub
    Private Sub lstLayouts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenDashboardDesign()
    End Sub
    ''' <summary>
    ''' Wired up only by LoadDropDown, so it runs only for a user's choice and not for the list
    ''' rebuild.
    ''' </summary>
    Private Sub lstLayouts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim fn As String = ""

            'Save before changing - optional
            PivotSave(False)

            'Save to preferences
            Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = mnuLayoutDropDown.GetUIComboBox.SelectedItem.Value

            'Load new layout
            LoadLayout(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
        Catch ex As Exception
            LogError.Write(ex, "cboLayoutsGridEx_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub PivotExport()
        Try
            Dim sfd As New SaveFileDialog
            ' FilterIndex is 1-based and follows this order, which the Select below depends on;
            ' reordering the filters requires renumbering the cases.
            sfd.Filter = "HTML (*.html)|*.html|" + _
                        "Image (*.bmp)|*.bmp|" + _
                        "MHT (*.mht)|*.mht|" + _
                    "PDF (*.pdf)|*.pdf|" + _
                        "Rich Text (*.rtf)|*.rtf|" + _
                        "Excel 2003 (*.xls)|*.xls|" + _
                        "Excel 2007 (*.xlsx)|*.xlsx"
            sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            sfd.CreatePrompt = False
            sfd.Title = "Impact Suite - Export Pivot"
            sfd.FileName = EntityName & " Pivot.pdf"
            ' Index 4 is PDF, matching the default file name's .pdf extension.
            sfd.FilterIndex = 4
            If sfd.ShowDialog() = DialogResult.OK Then
                Select Case sfd.FilterIndex
                    Case 1
                        PivotGridControl1.ExportToHtml(sfd.FileName)
                    Case 2
                        PivotGridControl1.ExportToImage(sfd.FileName)
                    Case 3
                        PivotGridControl1.ExportToMht(sfd.FileName)
                    Case 4
                        PivotGridControl1.ExportToPdf(sfd.FileName)
                    Case 5
                        PivotGridControl1.ExportToRtf(sfd.FileName)
                    Case 6
                        PivotGridControl1.ExportToXls(sfd.FileName)
                    Case 7
                        PivotGridControl1.ExportToXlsx(sfd.FileName)
                    Case Else
                        MessageBox.Show("Unknown format", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Select

                ' Opens the written file with whatever program Windows associates with its
                ' extension.
                Process.Start(sfd.FileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotExport")
        End Try
    End Sub
    Private Sub PivotPrint()
        Try
            ' Printing depends on the DevExpress printing library being present; without it the
            ' user gets a message instead of a preview.
            If Not PivotGridControl1.IsPrintingAvailable Then
                MessageBox.Show("The 'DevExpress.XtraPrinting.dll' is not found", "Error")
                Return
            End If

            PivotGridControl1.ShowPrintPreview()
        Catch ex As Exception
            LogError.Write(ex, "PivotPrint")
        End Try
    End Sub

    Private Sub PivotNew()
        Try
            'Save current
            PivotSave(False)

            Dim f As New frmNewFileName(PreferencesEntity, PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName), ".piv")
            f.txtLayoutName.Text = ""

            f.ShowDialog(HostApplication)
            ' A cancelled dialog or an empty name leaves the preference and the grid untouched;
            ' otherwise the path is folder\name.piv, so "Sales" becomes the shared folder plus
            ' \Sales.piv.
            If f.DialogResult = Windows.Forms.DialogResult.OK And f.txtLayoutName.Text <> "" Then
                Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) & "\" & f.txtLayoutName.Text & ".piv"

                'Clear any layers
                Me.PivotGridControl1.Fields.Clear()

                'Reload
                RefreshPivot(CurrentDateRangeStart, CurrentDateRangeEnd)

                'Save it
                PivotSave(False)
            End If
            f.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "PivotNew")
        End Try
    End Sub
    Private Sub PivotSaveAs()
        Try
            'Save current - optional
            PivotSave(False)

            Dim f As New frmNewFileName(PreferencesEntity, PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName), ".piv")
            f.txtLayoutName.Text = ""

            f.ShowDialog(HostApplication)
            If f.DialogResult = Windows.Forms.DialogResult.OK And f.txtLayoutName.Text <> "" Then
                'Duplicate current
                PivotGridControl1.SaveLayoutToXml(PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) & "\" & f.txtLayoutName.Text & ".piv", DevExpress.Utils.OptionsLayoutBase.FullLayout)

                'Update preference to use this layout
                Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) & "\" & f.txtLayoutName.Text & ".piv"
            End If
            f.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "PivotSaveAs")
        End Try
    End Sub

    Private Sub PivotSave(ByVal showConfirm As Boolean)
        Try
            ' If the write throws, the error is only logged and no confirmation is shown.
            PivotGridControl1.SaveLayoutToXml(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), DevExpress.Utils.OptionsLayoutBase.FullLayout)
            If showConfirm Then
                MessageBox.Show("The layout file has been saved." & vbCr & vbCr & Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), "Layout", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotSave")
        End Try
    End Sub
    ''' <summary>
    ''' The toolbar always passes an empty name, which never exists as a file, so the open dialog is
    ''' always shown in that case.
    ''' </summary>
    Private Sub PivotOpen(ByVal filename As String)
        Try
            'Save current - optional
            PivotSave(False)

            If System.IO.File.Exists(filename) = False Then
                Dim ofd As New OpenFileDialog()
                Dim extension As String = "piv"
                ofd.Filter = "Gallanex Pivot Template (*." & extension & ")|*." & extension & "| All Files (*.*)|*.*"
                ofd.InitialDirectory = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName)
                ofd.Title = "Impact Suite - Open Layout"
                If ofd.ShowDialog() = DialogResult.OK Then
                    filename = ofd.FileName
                Else
                    Return
                End If
            End If

            If System.IO.File.Exists(filename) Then
                Try
                    PivotGridControl1.RestoreLayoutFromXml(filename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    ' The preference changes only after a successful restore, so in the Catch
                    ' below it still names the previous file to roll back to.
                    Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = filename
                Catch ex As Exception
                    ' If this rollback also throws, the outer Catch logs it and the error message
                    ' is not shown.
                    PivotGridControl1.RestoreLayoutFromXml(Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), DevExpress.Utils.OptionsLayoutBase.FullLayout)
                    MessageBox.Show("Error loading the layout file." & vbCr & vbCr & ex.Message, "Layout", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "PivotOpen")
        End Try
    End Sub
    Private Sub OpenDashboardDesign()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The designer gets the current layout path, date range and bound table, so it works
            ' on the same file and data as the grid.
            Dim frm As New Gallanex.Common.Dashboards.frmDashboardDesigner(HostApplication, HostFramework, Nothing, EntityName, _
                                                                                              String.Empty, String.Empty, String.Empty, _
                                                                                              Nothing, Nothing, _
                                                                                             GallanexEnumorators.DesignModeDashboard.PIVOT, GallanexEnumorators.ComponentStyle.Design, String.Empty, _
                                                                                             Preferences.CurrentPivotLayoutFile(HostFramework, EntityName), String.Empty, _
                                                                                              CurrentDateRangeStart, CurrentDateRangeEnd, DataSource)
            If frm.ShowDialog(Me.FindForm) = DialogResult.OK Then
                ' On OK the layout is reloaded from the current preference path, picking up
                ' whatever the designer wrote there; this is skipped while logged off.
                LoadLayout()
            End If

        Catch ex As Exception
            LogError.Write(ex, "DashboardDesign")
        End Try
    End Sub

End Class
