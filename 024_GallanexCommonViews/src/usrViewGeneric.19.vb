' Drives the dock-panel layout and secondary windows of a GridEX-based entity list. PanelStates
' opens or closes each dock panel using EntityViewMode, the stored settings in PreferencesEntity
' and the host application and table. The filter and about dialogs share an order: after the user
' accepts, LoadPreferences runs and the affected UI is refreshed. Gridex_AllowEdit switches
' grid-wide and per-column editing from a "TRUE" flag, matching columns to the entity's custom
' field descriptors. GridEXAddHandlers and GridEXRemoveHandlers attach and detach the grid's event
' handlers as a matched pair, with a different set in Scheduler mode.
Imports Act.Framework
Imports Act.Framework.APIs.GoogleCalendar
Imports Act.Framework.APIs.GoogleContacts
Imports Act.Framework.APIs.GoogleTasks
Imports Act.Framework.CustomEntities
Imports Act.Framework.Security
Imports Act.Framework.Database
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Toolkit
Imports Act.UI
Imports Janus
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Schedule
Imports DevComponents.DotNetBar.Tab
Imports Gallanex.Common.Classes.PremierData
Imports DevComponents.DotNetBar.Tree
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI
Imports Gallanex.Common.Data
Imports System.IO
Imports Act.UI.Core
Imports DevExpress.XtraCharts

Partial Public Class usrViewGeneric
    Inherits UserControl

    ''' <summary>
    ''' Sets the Closed state of every panel in UiPanelManager1. Chart and pivot follow preferences,
    ''' the details-options panel is open only in Full view mode, and every other panel takes the
    ''' Closed argument. Dashboard mode picks chart or pivot from one numeric setting, while other
    ''' modes read separate Show Chart and Show Pivot flags.
    ''' </summary>
    Private Sub PanelStates(ByVal Closed As Boolean, ByVal PanelManager As Janus.Windows.UI.Dock.UIPanelManager)

        Try


            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Dashboard Then

                ' The stored value is matched as text, so "1" selects Chart, while " 1", "01", an
                ' empty value or any unknown code falls to Case Else and gives Ribbon.
                Dim EntityDashboardMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode")

                Dim currentDashboardMode As Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode

                ' With "2", currentDashboardMode is Pivot, so after the loop the pivot panel is
                ' open and the chart panel closed. With Ribbon, both are closed.
                Select Case EntityDashboardMode

                    Case "0"

                        currentDashboardMode = Classes.GallanexEnums.EntityDashboardMode.Ribbon 'Show Ribbon

                    Case "1"

                        currentDashboardMode = Classes.GallanexEnums.EntityDashboardMode.Chart 'Show  Chart

                    Case "2"

                        currentDashboardMode = Classes.GallanexEnums.EntityDashboardMode.Pivot 'Show Pivot

                    Case Else

                        currentDashboardMode = Classes.GallanexEnums.EntityDashboardMode.Ribbon 'Show Ribbon

                End Select

                ' The loop must visit every panel so that panels other than chart, pivot and
                ' details options pick up the Closed argument. The chart and pivot branches act
                ' only when PreferencesEntity exists.
                For Each UiPanel As UIPanelBase In UiPanelManager1.Panels

                    If UiPanel Is Me.uiPanelChart Then

                        If PreferencesEntity IsNot Nothing Then

                            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Full Then

                                Me.uiPanelChart.Closed = True

                            Else


                                If currentDashboardMode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.Chart Then

                                    Me.uiPanelChart.Closed = False

                                Else

                                    Me.uiPanelChart.Closed = True

                                End If

                            End If

                        End If

                    ElseIf UiPanel Is Me.uiPanelPivot Then

                        If PreferencesEntity IsNot Nothing Then

                            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Full Then

                                Me.uiPanelPivot.Closed = True

                            Else

                                If currentDashboardMode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.Pivot Then

                                    Me.uiPanelPivot.Closed = False

                                Else

                                    Me.uiPanelPivot.Closed = True

                                End If

                            End If

                        End If


                    Else

                        ' The details-options panel ignores the Closed argument and follows the
                        ' view mode alone.
                        If UiPanel Is Me.uiPanelDetailsOptions Then

                            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Full Then

                                UiPanel.Closed = False

                            Else

                                UiPanel.Closed = True

                            End If

                        Else

                            UiPanel.Closed = Closed

                        End If

                    End If

                Next

                ' These run after the loop without the PreferencesEntity check, so they set the
                ' final chart and pivot state in dashboard mode, whatever the loop set.
                If currentDashboardMode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.Chart Then

                    Me.uiPanelChart.Closed = False

                Else

                    Me.uiPanelChart.Closed = True

                End If

                If currentDashboardMode = Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode.Pivot Then

                    Me.uiPanelPivot.Closed = False

                Else

                    Me.uiPanelPivot.Closed = True

                End If

                ' Only HR hosts rearrange the filter panels. For other hosts, uiPanelCustom2 and
                ' its two inner panels keep their earlier state.
                If Me.HostApplicationType = Utilities.GallanexEnumorators.HostApplicationType.HR Then

                    If Me.HostTableName = ACTData.ACTTableName.HRApplicants _
                    Or Me.HostTableName = ACTData.ACTTableName.HREmployee _
                    Or Me.HostTableName = ACTData.ACTTableName.PayrollTransactionTypes Then

                        ''PAYROLL Hide specific panels
                        Me.uiPanelDates.Closed = True
                        Me.uiPanelUsers.Closed = True
                        Me.uiPanelCustom1.Closed = True
                        Me.uiPanelOptions.Closed = True
                        Me.uiPanelCustom2.Text = "Saved Queries"

                        ' pnlShowFor and pnlQuery both fill uiPanelCustom2, so exactly one is made
                        ' visible and the panel caption is set to match it.
                        Me.pnlShowFor.Visible = False
                        Me.pnlShowFor.Dock = DockStyle.Fill
                        Me.pnlQuery.Visible = True
                        Me.pnlQuery.Dock = DockStyle.Fill

                    Else

                        Me.uiPanelCustom2.Text = "Show For"

                        Me.pnlShowFor.Visible = True
                        Me.pnlShowFor.Dock = DockStyle.Fill
                        Me.pnlQuery.Visible = False
                        Me.pnlQuery.Dock = DockStyle.Fill

                    End If

                End If


            Else


                ' Outside dashboard mode, chart and pivot visibility come from two separate
                ' preference flags, so both panels can be open at once.
                For Each UiPanel As UIPanelBase In UiPanelManager1.Panels

                    If UiPanel Is Me.uiPanelChart Then

                        If PreferencesEntity IsNot Nothing Then

                            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Full Then

                                Me.uiPanelChart.Closed = True

                            Else

                                ' Compared against the exact text "TRUE": a stored "True" or
                                ' "true" closes the panel.
                                If PreferencesEntity.GetValue("Show Chart") = "TRUE" Then
                                    Me.uiPanelChart.Closed = False
                                Else
                                    Me.uiPanelChart.Closed = True
                                End If

                            End If

                        End If

                    ElseIf UiPanel Is Me.uiPanelPivot Then

                        If PreferencesEntity IsNot Nothing Then

                            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Full Then

                                Me.uiPanelPivot.Closed = True

                            Else

                                If PreferencesEntity.GetValue("Show Pivot") = "TRUE" Then
                                    Me.uiPanelPivot.Closed = False
                                Else
                                    Me.uiPanelPivot.Closed = True
                                End If

                            End If

                        End If


                    Else

                        If UiPanel Is Me.uiPanelDetailsOptions Then

                            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Full Then

                                UiPanel.Closed = False

                            Else

                                UiPanel.Closed = True

                            End If

                        Else

                            UiPanel.Closed = Closed

                        End If

                    End If

                Next

                ' As in the dashboard branch, these run after the loop and set the final state.
                ' They call PreferencesEntity with no null check, so it must be set on this path;
                ' otherwise the exception reaches the caller.
                If PreferencesEntity.GetValue("Show Chart") = "TRUE" Then
                    Me.uiPanelChart.Closed = False
                Else
                    Me.uiPanelChart.Closed = True
                End If

                If PreferencesEntity.GetValue("Show Pivot") = "TRUE" Then
                    Me.uiPanelPivot.Closed = False
                Else
                    Me.uiPanelPivot.Closed = True
                End If

                ' This is the same HR arrangement as in the dashboard branch, so a change to one
                ' copy has to be mirrored in the other.
                If Me.HostApplicationType = Utilities.GallanexEnumorators.HostApplicationType.HR Then

                    If Me.HostTableName = ACTData.ACTTableName.HRApplicants _
               Or Me.HostTableName = ACTData.ACTTableName.HREmployee _
               Or Me.HostTableName = ACTData.ACTTableName.PayrollTransactionTypes Then

                        ''PAYROLL Hide specific panels
                        Me.uiPanelDates.Closed = True
                        Me.uiPanelUsers.Closed = True
                        Me.uiPanelCustom1.Closed = True
                        Me.uiPanelOptions.Closed = True
                        Me.uiPanelCustom2.Text = "Saved Queries"

                        Me.pnlShowFor.Visible = False
                        Me.pnlShowFor.Dock = DockStyle.Fill
                        Me.pnlQuery.Visible = True
                        Me.pnlQuery.Dock = DockStyle.Fill

                    Else

                        Me.uiPanelCustom2.Text = "Show For"

                        Me.pnlShowFor.Visible = True
                        Me.pnlShowFor.Dock = DockStyle.Fill
                        Me.pnlQuery.Visible = False
                        Me.pnlQuery.Dock = DockStyle.Fill

                    End If

                End If

            End If

        Catch ex As Exception

            ' Rethrown rather than logged, unlike the other methods here, so whoever calls
            ' PanelStates receives the exception.
            Throw ex

        End Try

    End Sub

    Public Sub OpenMathFunctions()

        Try

        Catch ex As Exception

            LogError.Write(ex, "OpenMathFunctions")

        End Try

    End Sub

    ''' <summary>
    ''' Shows the filter dialog with this view's context. When the user accepts, it rebuilds the
    ''' options panel, date-range row and list from the saved filters. On Cancel, or after a logged
    ''' exception, the function reaches its end without a Return and yields the default
    ''' DialogResult, None.
    ''' </summary>
    Public Function OpenDashboardFilters() As DialogResult

        Try

            Using objfrmOpenFilters As New frmOpenFilters(HostApplication, HostFramework, Me.EntityViewMode, EntityTabMode, Me.HostApplicationType, HostTableName, EntityName, Preferences, RuntimeMode, StartDataSetPath, DisconnectedDatabaseName, UniquePreferenceFolderName)

                If objfrmOpenFilters.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    objfrmOpenFilters.Hide()

                    ' Reloaded first because the dialog's choices are read back from stored
                    ' preferences; the reads below would otherwise see the old values.
                    LoadPreferences()

                    RefreshOptionsUI()

                    ' The key is built from the entity name; for example, an EntityName of
                    ' "Contacts" reads "Contacts.Filter.CurrentDateRange".
                    Dim CurrentDateRange As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange")

                    ' An empty value selects row 0 and a stored "3" selects row 3. In VB, Nothing
                    ' compares equal to String.Empty, so a missing key also gives row 0. CInt of
                    ' non-numeric text throws, which goes to the Catch and skips RefreshList.
                    Me.GridEX_DateRange.Row = CInt(IIf(CurrentDateRange = String.Empty, 0, CurrentDateRange))

                    ' Runs last so the list reloads with the filters and date range just restored.
                    RefreshList()

                    Return Windows.Forms.DialogResult.OK

                End If

            End Using

        Catch ex As Exception
            LogError.Write(ex, "OpenFilters")
        End Try

    End Function

    ''' <summary>
    ''' Chooses the tool by RuntimeMode: the full layout designer when it is False, the column
    ''' customizer when it is True.
    ''' </summary>
    Private Sub OpenDesignerGeneric()

        Try

            If Not RuntimeMode Then

                OpenDesignerLayout()

            Else

                OpenCustomizeColumns()

            End If

        Catch ex As Exception

            LogError.Write(ex, "OpenDesigner")

        End Try

    End Sub

    Private Sub OpenDesignerLayout()

        Try


            ' The path is formed by plain concatenation, so PreferenceFolderShared must end with a
            ' directory separator. If the layout file is missing, nothing opens and no message is
            ' shown.
            If File.Exists(Preferences.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName) Then


                ' Saved so the cursor can be restored once the modal designer closes.
                Dim CurrentCursor As Cursor = Cursor.Current

                Cursor.Current = Cursors.WaitCursor

                Dim objDesigner As New DesignerShell(Preferences.PreferenceFolderShared & Me.CurrentDetailsLayoutFileName, New Form, Me.EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityName), False, False)

                objDesigner.ShowDialog()

                Cursor.Current = CurrentCursor

                ' Re add the controls for the popup
                SplitContainerControlsAdd(True)

            End If

        Catch ex As Exception

            LogError.Write(ex, "OpenLayotudesigner")
        End Try

    End Sub

    ''' <summary>
    ''' Hands the help address to Process.Start, which opens it with the system's default handler.
    ''' </summary>
    Private Sub OpenHelp()

        Process.Start("http://www.vendorsite.example/Help.aspx")

    End Sub


#Region "About"

    Public Sub OpenAbout(ByVal DefaultTabName As String)

        Try

            ' Saved first so the about dialog works from the current settings.
            SavePreferences()

            Using ofrmAbout As New frmAboutTables(HostApplication, HostFramework, 10, oDSSubEntities, 1, 1, "", "", Preferences)

                If ofrmAbout.ShowDialog(HostApplication) = DialogResult.OK Then

                    ' Reloaded only when the dialog returns OK. On Cancel, the in-memory
                    ' preferences stay as they were before the dialog.
                    LoadPreferences()

                End If

            End Using

        Catch ex As Exception

            LogError.Write(ex, "OpenAbout")

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Opens the bundled PDF help from the plugin folder under the application's startup path. If
    ''' the file is not there, the user is told, asked to locate a file, and the chosen file is
    ''' opened with its associated program.
    ''' </summary>
    Private Sub OpenHelpPDF()

        Dim fileName As String = Application.StartupPath & "\Plugins\Gallanex Computing\" & "\Impact Suite.PDF"

        If File.Exists(fileName) Then

            Process.Start(fileName)

        Else

            Dim objTextMessage As String = "Help file named 'Impact Suite.pdf' was not found." & vbCrLf & "Please locate it on the next window."

            MessageBox.Show(objTextMessage, "Impact Suite.chm", MessageBoxButtons.OK, MessageBoxIcon.Question)

            Dim myFD As New OpenFileDialog()
            myFD.DefaultExt = "pdf"
            myFD.InitialDirectory = Application.StartupPath & "\Plugins\Gallanex Computing\\"

            myFD.FileName = "Impact Suite.pdf"
            ' The filter text is made of label|pattern pairs: the first pair lists PDF files and
            ' the second lists all files.
            myFD.Filter = "Help Files|*.PDF|All Files| *.*"
            myFD.Title = "Impact Suite.pdf"

            ' Nothing opens if the user cancels the file dialog.
            If myFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Process.Start(myFD.FileName)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns grid editing on only when Allow is exactly "TRUE"; any other text, including "true" or
    ''' an empty string, turns it off. The grid-wide flag is set before the host checks, so it
    ''' applies even with no host or no logged-on user, while the per-column changes below need
    ''' both.
    ''' </summary>
    Private Sub Gridex_AllowEdit(ByVal Allow As String)

        Try

            If Allow = "TRUE" Then
                usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            End If

            If Me.HostApplication Is Nothing Then
                Exit Sub
            End If

            If Not Me.HostFramework.IsLoggedOn Then
                Exit Sub
            End If

            Dim customDescriptors As Act.Framework.CustomEntities.CustomEntityFieldDescriptor()
            customDescriptors = Me.EntityManager.GetCustomEntityFieldDescriptors()

            ' The ScheduledWith column is handled inside the descriptor loop, so when the entity
            ' has no custom field descriptors, that column keeps its current type.
            For i As Integer = 0 To customDescriptors.Length - 1

                Dim descriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = customDescriptors(i)

                For Each Column As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns

                    If Column.DataMember = "ScheduledWith" Then
                        If Allow = "TRUE" Then
                            Column.ColumnType = ColumnType.Text
                        Else
                            Column.ColumnType = ColumnType.NoEdit
                        End If
                    End If

                    ' Descriptor names and column keys are compared in upper case, so a field
                    ' named "Status" matches a column keyed "STATUS".
                    If descriptor.Name.ToUpper = Column.Key.ToUpper Then

                        ' Only list and multi-select fields change column type: Text when editing
                        ' is allowed, NoEdit otherwise. The cast to MutableEntityFieldDescriptor
                        ' throws if a descriptor is another kind, which ends the whole pass
                        ' through the Catch.
                        Select Case CType(descriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType

                            Case FieldDataType.Listbox, FieldDataType.MultiSelect

                                If Allow = "TRUE" Then
                                    Column.ColumnType = ColumnType.Text
                                Else
                                    Column.ColumnType = ColumnType.NoEdit
                                End If

                        End Select

                        ' Editable fields get a combo editor whatever Allow is; read-only fields
                        ' keep their current edit type.
                        If Not CType(descriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).IsReadOnly Then

                            Column.EditType = EditType.Combo


                        End If


                    End If

                Next

            Next
        Catch ex As Exception

            LogError.Write(ex, "Gridex_AllowEdit")

        End Try

    End Sub

    Private Sub GridEX_ColumnAutoSize(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

    End Sub

    ''' <summary>
    ''' Removes the same handlers first, so calling this more than once leaves one subscription per
    ''' handler instead of stacking duplicates. RemoveHandler on a delegate that is not attached has
    ''' no effect.
    ''' </summary>
    Friend Sub GridEXAddHandlers()

        GridEXRemoveHandlers()

        AddHandler Me.usrGridExGeneric.GridEX.MouseDown, AddressOf GridEX1_MouseDown
        AddHandler Me.usrGridExGeneric.GridEX.MouseMove, AddressOf GridEX1_MouseMove
        AddHandler Me.usrGridExGeneric.GridEX.MouseHover, AddressOf GridEX1_MouseHover
        AddHandler Me.usrGridExGeneric.GridEX.DeletingRecords, AddressOf GridEX1_DeletingRecords
        AddHandler Me.usrGridExGeneric.GridEX.SortKeysChanged, AddressOf GridEX1_SortKeysChanged
        AddHandler Me.usrGridExGeneric.GridEX.ColumnHeaderClick, AddressOf GridEX1_ColumnHeaderClick
        AddHandler Me.usrGridExGeneric.GridEX.CurrentLayoutChanging, AddressOf GridEX_Files_CurrentLayoutChanging

        ' Scheduler views get only the selection double-click. Other views get the editing,
        ' filtering and selection handlers plus the ordinary double-click. This branch must stay
        ' identical to the one in GridEXRemoveHandlers.
        If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Scheduler Then

            AddHandler Me.usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClickSelected

        Else


            AddHandler Me.usrGridExGeneric.GridEX.CellUpdated, AddressOf GridEX1_CellUpdated
            AddHandler Me.usrGridExGeneric.GridEX.CellValueChanged, AddressOf GridEX1_CellValueChanged
            AddHandler Me.usrGridExGeneric.GridEX.ColumnButtonClick, AddressOf GridEX1_ColumnButtonClick
            AddHandler Me.usrGridExGeneric.GridEX.InitCustomEdit, AddressOf GridEX1_InitCustomEdit
            AddHandler Me.usrGridExGeneric.GridEX.EndCustomEdit, AddressOf GridEX1_EndCustomEdit
            AddHandler Me.usrGridExGeneric.GridEX.EditingCell, AddressOf GridEX1_EditingCell
            AddHandler Me.usrGridExGeneric.GridEX.LinkClicked, AddressOf GridEX1_LinkClicked
            AddHandler Me.usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
            AddHandler Me.usrGridExGeneric.GridEX.ParseEditValue, AddressOf GridEX1_ParseEditValue
            AddHandler Me.usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEX1_ApplyingFilter

            AddHandler Me.usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClick

        End If

        ' ColumnMoved ends up with three handlers and ColumnAutoSize with two. Each one added here
        ' has a matching RemoveHandler.
        AddHandler Me.usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf Me.GridEX_ColumnAutoSize

        AddHandler Me.usrGridExGeneric.GridEX.ColumnMoved, AddressOf Me.GridEX_ColumnAutoSize

        AddHandler Me.usrGridExGeneric.GridEX.KeyDown, AddressOf GridEX1_KeyDown

        AddHandler Me.usrGridExGeneric.GridEX.FormattingRow, AddressOf GridEX1_FormattingRow
        AddHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
        AddHandler Me.usrGridExGeneric.GridEX.GroupsChanged, AddressOf GridEX1_GroupsChanged

        AddHandler Me.usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX1_ColumnMoved

        AddHandler Me.usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf GridEX1_ColumnAutoSize

        AddHandler Me.usrGridExGeneric.GridEX.ClientSizeChanged, AddressOf GridEX_ClientSizeChanged

        AddHandler Me.usrGridExGeneric.GridEX.DragLeave, AddressOf GridEX_DragLeave

        AddHandler Me.usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX_ColumnMoved
        AddHandler Me.usrGridExGeneric.GridEX.RegionChanged, AddressOf GridEX_RegionChanged
        AddHandler Me.usrGridExGeneric.GridEX.SizeChanged, AddressOf GridEX_SizeChanged
        AddHandler Me.usrGridExGeneric.GridEX.SizingColumn, AddressOf GridEX_SizingColumn

    End Sub

    ''' <summary>
    ''' Mirrors GridEXAddHandlers, choosing the mode branch from the current EntityViewMode. If the
    ''' mode has changed since the handlers were added, the other set stays attached, so removal has
    ''' to happen before the mode changes and adding after.
    ''' </summary>
    Private Sub GridEXRemoveHandlers()

        RemoveHandler Me.usrGridExGeneric.GridEX.MouseDown, AddressOf GridEX1_MouseDown
        RemoveHandler Me.usrGridExGeneric.GridEX.MouseMove, AddressOf GridEX1_MouseMove
        RemoveHandler Me.usrGridExGeneric.GridEX.MouseHover, AddressOf GridEX1_MouseHover
        RemoveHandler Me.usrGridExGeneric.GridEX.DeletingRecords, AddressOf GridEX1_DeletingRecords
        RemoveHandler Me.usrGridExGeneric.GridEX.SortKeysChanged, AddressOf GridEX1_SortKeysChanged
        RemoveHandler Me.usrGridExGeneric.GridEX.ColumnHeaderClick, AddressOf GridEX1_ColumnHeaderClick
        RemoveHandler Me.usrGridExGeneric.GridEX.CurrentLayoutChanging, AddressOf GridEX_Files_CurrentLayoutChanging

        If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Scheduler Then

            RemoveHandler Me.usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClickSelected

        Else

            RemoveHandler Me.usrGridExGeneric.GridEX.CellUpdated, AddressOf GridEX1_CellUpdated
            RemoveHandler Me.usrGridExGeneric.GridEX.CellValueChanged, AddressOf GridEX1_CellValueChanged
            RemoveHandler Me.usrGridExGeneric.GridEX.ColumnButtonClick, AddressOf GridEX1_ColumnButtonClick
            RemoveHandler Me.usrGridExGeneric.GridEX.InitCustomEdit, AddressOf GridEX1_InitCustomEdit
            RemoveHandler Me.usrGridExGeneric.GridEX.EndCustomEdit, AddressOf GridEX1_EndCustomEdit
            RemoveHandler Me.usrGridExGeneric.GridEX.EditingCell, AddressOf GridEX1_EditingCell
            RemoveHandler Me.usrGridExGeneric.GridEX.LinkClicked, AddressOf GridEX1_LinkClicked
            RemoveHandler Me.usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
            RemoveHandler Me.usrGridExGeneric.GridEX.ParseEditValue, AddressOf GridEX1_ParseEditValue
            RemoveHandler Me.usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEX1_ApplyingFilter

            RemoveHandler Me.usrGridExGeneric.GridEX.DoubleClick, AddressOf GridEX1_DoubleClick

        End If

        RemoveHandler Me.usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf Me.GridEX_ColumnAutoSize

        RemoveHandler Me.usrGridExGeneric.GridEX.ColumnMoved, AddressOf Me.GridEX_ColumnAutoSize

        RemoveHandler Me.usrGridExGeneric.GridEX.KeyDown, AddressOf GridEX1_KeyDown

        RemoveHandler Me.usrGridExGeneric.GridEX.FormattingRow, AddressOf GridEX1_FormattingRow
        RemoveHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
        RemoveHandler Me.usrGridExGeneric.GridEX.GroupsChanged, AddressOf GridEX1_GroupsChanged

        RemoveHandler Me.usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX1_ColumnMoved

        RemoveHandler Me.usrGridExGeneric.GridEX.ColumnAutoSize, AddressOf GridEX1_ColumnAutoSize

        RemoveHandler Me.usrGridExGeneric.GridEX.ClientSizeChanged, AddressOf GridEX_ClientSizeChanged
        RemoveHandler Me.usrGridExGeneric.GridEX.DragLeave, AddressOf GridEX_DragLeave

        RemoveHandler Me.usrGridExGeneric.GridEX.ColumnMoved, AddressOf GridEX_ColumnMoved

        RemoveHandler Me.usrGridExGeneric.GridEX.RegionChanged, AddressOf GridEX_RegionChanged
        RemoveHandler Me.usrGridExGeneric.GridEX.SizeChanged, AddressOf GridEX_SizeChanged
        RemoveHandler Me.usrGridExGeneric.GridEX.SizingColumn, AddressOf GridEX_SizingColumn

    End Sub

End Class
