' Loads a designer form's view options from stored preferences, copies the current properties of a
' Janus GridEX grid into style controls, and then writes each later change in those controls
' straight back to the grid. InitilizeOptions reads preference keys built from the view mode and
' tab mode. InitilizeStyle fills the enum combos first, then ReadGridProperties copies the grid's
' values into them with the write-back handlers detached, and attaches those handlers afterwards.
' UpdateTableSelection drops hidden columns, ticks the column-group boxes for tables still
' present, and locks the boxes the host table requires, while the show-list, show-pivot and
' show-chart boxes enable their dependent options.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Sub InitilizeOptions()

        Try

    
            ' Each key is "<EntityViewMode>.<EntityTabMode>" plus a suffix such as
            ' ".Show.TotalRow". The total row is checked only for an exact "TRUE"; any other
            ' value, including an empty one, clears it.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.TotalRow") = "TRUE" Then
                chkTotalRow.Checked = True
            Else
                chkTotalRow.Checked = False

            End If


            ' Here and for the list, pivot, chart, completed, private and similar options below, a
            ' match only sets Checked to True. Nothing clears these boxes, so any other value
            ' leaves whatever state the designer gave them.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Filter.Locked") = "TRUE" Then
                chkLockFilterPanels.Checked = True
            End If

            ' Captions and toolbars use the opposite default: they are hidden only for an exact
            ' "FALSE", so a missing preference shows them.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Chart.Caption") = "FALSE" Then
                chkChartShowCaption.Checked = False
            Else
                chkChartShowCaption.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Pivot.Caption") = "FALSE" Then
                chkPivotShowCaption.Checked = False
            Else
                chkPivotShowCaption.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible") = "FALSE" Then
                chkChartShowToolbar.Checked = False
            Else
                chkChartShowToolbar.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible") = "FALSE" Then
                chkPivotShowToolbar.Checked = False
            Else
                ' panels pivot toolbar
                chkPivotShowToolbar.Checked = True
            End If

            ' Checking these three boxes raises their CheckedChanged handlers when the value
            ' actually changes. A "TRUE" pivot preference therefore also runs
            ' chkShowPivot_CheckedChanged, which flips the virtual mode.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".List.Visible") = "TRUE" Then
                chkShowGridEx.Checked = True
            End If
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible") = "TRUE" Then
                chkShowPivot.Checked = True
            End If
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible") = "TRUE" Then
                chkShowChart.Checked = True
            End If

            ' At least one of list, pivot and chart must be shown; when all three preferences
            ' leave their boxes clear, the list is forced on.
            If ((chkShowGridEx.Checked = False) And (chkShowPivot.Checked = False) And (chkShowChart.Checked = False)) Then
                chkShowGridEx.Checked = True
            End If

            ' Both boxes start hidden and are revealed only by the host-table branches below.
            ' chkShowOutlookTasks is touched only in those two branches and keeps its designer
            ' visibility for other tables.
            chkShowChildTree.Visible = False
            chkTaskListShowUserData.Visible = False

            ' For activity hosts the completed box is relabelled and the Outlook option appears.
            ' Its preference key is global, not prefixed by view and tab mode.
            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.ACTV Then
                chkShowCompleted.Text = "Show Cleared"
                chkTaskListShowUserData.Visible = True
                chkShowOutlookTasks.Visible = True
                If PreferencesEntity.GetValue("TaskList.Show.OutlookTasks") = "TRUE" Then
                    chkShowOutlookTasks.Checked = True
                Else
                    chkShowOutlookTasks.Checked = False
                End If
            ElseIf HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Cmpy Then
                chkShowChildTree.Visible = True
                chkShowOutlookTasks.Visible = False
            End If

            ' This is read after the host branch above; only the label changed there, so the
            ' stored value still applies to chkShowCompleted.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
                chkShowCompleted.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".ParentFields.HighLight") = "TRUE" Then
                chkHighLightParentColumns.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = "TRUE" Then
                chkShowPrivate.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.OneRowPerRecord") = "TRUE" Then
                chkShowOneRowPerRecord.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow") = "TRUE" Then
                chkShowFilterRow.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.ChildTree") = "TRUE" Then
                chkShowChildTree.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.TaskList.UserData") = "TRUE" Then
                chkTaskListShowUserData.Checked = True
            End If

            ' Both lists keep the same three entries in the same order, so a stored index keeps
            ' its meaning. Only the entry labelled as the default moves: index 0 for RegardingLink
            ' and Favourite views, index 1 for all others.
            cboVirtualMode.Items.Clear()
            If Not (Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.RegardingLink) And Not (Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Favourite) Then
                cboVirtualMode.Items.AddRange(New Object() {"Automatic ( ON )", "Always ON ( default )", "Always OFF"})
            Else
                cboVirtualMode.Items.AddRange(New Object() {"Automatic ( default )", "Always ON", "Always OFF"})
            End If

            ' The preference must convert to 0, 1 or 2; an empty one selects 0, the view's default.
            ' Any other value raises an error, which the catch below logs. Because this step runs
            ' last, everything above is already applied when that happens.
            Dim VirtualModeValue As String = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".VirtualMode.Preference")
            If String.IsNullOrEmpty(VirtualModeValue) Then VirtualModeValue = "0"
            cboVirtualMode.SelectedIndex = CInt(VirtualModeValue)


        Catch ex As Exception
            LogError.Write(ex, "InitilizeOptions")
        End Try
    End Sub

    ''' <summary>
    ''' The virtual-mode panel, the column-layout panel and the list filters all apply only to the
    ''' grid list, so they are enabled exactly when the list is shown.
    ''' </summary>
    Private Sub chkShowGridEx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGridEx.CheckedChanged
        pnlListVirtualMode.Enabled = chkShowGridEx.Checked
        chkShowCompleted.Enabled = chkShowGridEx.Checked
        chkShowPrivate.Enabled = chkShowGridEx.Checked
        chkLockFilterPanels.Enabled = chkShowGridEx.Checked
        chkShowFilterRow.Enabled = chkShowGridEx.Checked
        chkShowChildTree.Enabled = chkShowGridEx.Checked
        chkShowOneRowPerRecord.Enabled = chkShowGridEx.Checked
        pnlColumnLayouts.Enabled = chkShowGridEx.Checked
    End Sub

    ''' <summary>
    ''' The combos must be filled before ReadGridProperties. Otherwise assigning SelectedItem from
    ''' the grid finds no matching item and leaves the selection empty.
    ''' </summary>
    Private Sub InitilizeStyle()
        Try
            ' Each combo holds boxed enum values, so the handlers below can cast SelectedItem
            ' straight back to the grid's enum type.
            FillComboWithEnumValues(cboTotalRowPosition, GetType(Janus.Windows.GridEX.TotalRowPosition))
            FillComboWithEnumValues(Me.cboEnterKey, GetType(Janus.Windows.GridEX.EnterKeyBehavior))
            FillComboWithEnumValues(Me.cboScrollBars, GetType(Janus.Windows.GridEX.ScrollBars))
            FillComboWithEnumValues(Me.cboGridlines, GetType(Janus.Windows.GridEX.GridLines))
            FillComboWithEnumValues(Me.cboGridlineStyle, GetType(Janus.Windows.GridEX.GridLineStyle))

            ' Any exception from the fill or read steps is logged, and UpdateImage is then
            ' skipped.
            ReadGridProperties()

            UpdateImage()
        Catch ex As Exception
            LogError.Write(ex, "InitilizeStyle")
        End Try
    End Sub

    ''' <summary>
    ''' Lists every member of the given enum in declaration order. The method adds items and never
    ''' clears, so calling it twice for one combo duplicates the entries.
    ''' </summary>
    Private Sub FillComboWithEnumValues(ByVal combo As System.Windows.Forms.ComboBox, ByVal enumType As System.Type)
        Dim allValues As System.Array = [Enum].GetValues(enumType)
        ' Items.AddRange takes an Object array, so the untyped System.Array is copied into one.
        ' For an enum with no members, the upper bound of -1 gives an empty array and nothing is
        ' added.
        Dim objs(allValues.Length - 1) As Object
        allValues.CopyTo(objs, 0)
        combo.Items.AddRange(objs)
    End Sub

    ''' <summary>
    ''' Does nothing when no grid is assigned. In that case the handlers below that have no Handles
    ''' clause are never attached, and those controls do not affect the grid.
    ''' </summary>
    Private Sub ReadGridProperties()
        Try
            If Not Me.GridEx Is Nothing Then

                ' The handlers are detached so that copying grid values into the controls does not
                ' write them back or run SetAutoSize. RemoveHandler on a handler that is not
                ' attached is harmless, so repeated calls are fine.
                RemoveHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf Me.cboTotalRowPosition_SelectedIndexChanged
                RemoveHandler cboEnterKey.SelectedIndexChanged, AddressOf Me.cboEnterKey_SelectedIndexChanged
                RemoveHandler cboScrollBars.SelectedIndexChanged, AddressOf Me.cboScrollBars_SelectedIndexChanged
                RemoveHandler cboAutoSize.SelectedIndexChanged, AddressOf Me.cboAutoSize_SelectedIndexChanged
                RemoveHandler chkAllowRemoveColumns.CheckedChanged, AddressOf Me.chkAllowRemoveColumns_CheckedChanged
                RemoveHandler UiChkRepeatParentHeaders.CheckedChanged, AddressOf Me.UiChkRepeatParentHeaders_CheckedChanged
                RemoveHandler UiChkShowChildHeaders.CheckedChanged, AddressOf Me.UiChkShowChildHeaders_CheckedChanged
                RemoveHandler UiChkShowParentHeaders.CheckedChanged, AddressOf Me.UiChkShowParentHeaders_CheckedChanged
                RemoveHandler chkAlternatingRows.CheckedChanged, AddressOf Me.chkAlternatingRows_CheckedChanged


                ' The color button and the gridline combos use Handles clauses and are not
                ' detached. Setting them here fires their handlers, which assign the same value
                ' back to the grid.
                Me.UiColorButton1.SelectedColor = Me.GridEx.RowFormatStyle.BackColor
                chkAlternatingRows.Checked = Me.GridEx.AlternatingColors

                ' These grid settings are forced every time the properties are read; they are not
                ' copied from the grid.
                Me.GridEx.DelayEditionOnClick = False
                Me.GridEx.TreeLines = True
                Me.GridEx.TreeLineColor = Color.Blue

                ' A count of zero converts to False. The child-header box is read from the first
                ' child table only.
                If Me.GridEx.RootTable.ChildTables.Count Then
                    If Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                        UiChkShowChildHeaders.Checked = True
                    Else
                        UiChkShowChildHeaders.Checked = False
                    End If
                Else
                    ' With no child tables the box is disabled, because its handler indexes
                    ' ChildTables(0) and could not run.
                    UiChkShowChildHeaders.Enabled = False
                End If

                If Me.GridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    UiChkShowParentHeaders.Checked = True
                Else
                    UiChkShowParentHeaders.Checked = False
                End If

                If Me.GridEx.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                    UiChkRepeatParentHeaders.Checked = True
                Else
                    UiChkRepeatParentHeaders.Checked = False
                End If

                ' SelectedItem matches a boxed enum only if the combo holds an equal value, which
                ' InitilizeStyle ensures.
                cboGridlines.SelectedItem = Me.GridEx.GridLines
                cboGridlineStyle.SelectedItem = Me.GridEx.GridLineStyle
                cboScrollBars.SelectedItem = Me.GridEx.ScrollBars
                ' The auto-size combo is matched by its exact text. These two strings must stay
                ' identical to the one tested in cboAutoSize_SelectedIndexChanged.
                If Not Me.GridEx.ColumnAutoResize Then
                    cboAutoSize.Text = "No - horizontal scroll ON"
                Else
                    cboAutoSize.Text = "Yes - horizontal scroll OFF"
                End If
                cboTotalRowPosition.SelectedItem = Me.GridEx.TotalRowPosition
                cboEnterKey.SelectedItem = Me.GridEx.EnterKeyBehavior

                AddHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf Me.cboTotalRowPosition_SelectedIndexChanged
                AddHandler cboEnterKey.SelectedIndexChanged, AddressOf Me.cboEnterKey_SelectedIndexChanged
                AddHandler cboScrollBars.SelectedIndexChanged, AddressOf Me.cboScrollBars_SelectedIndexChanged
                AddHandler cboAutoSize.SelectedIndexChanged, AddressOf Me.cboAutoSize_SelectedIndexChanged
                ' This is assigned after the combo handlers are reattached but before its own
                ' handler, so it still does not write back to the grid.
                chkAllowRemoveColumns.Checked = (Me.GridEx.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True)
                AddHandler chkAllowRemoveColumns.CheckedChanged, AddressOf Me.chkAllowRemoveColumns_CheckedChanged
                AddHandler UiChkRepeatParentHeaders.CheckedChanged, AddressOf Me.UiChkRepeatParentHeaders_CheckedChanged
                AddHandler UiChkShowChildHeaders.CheckedChanged, AddressOf Me.UiChkShowChildHeaders_CheckedChanged
                AddHandler UiChkShowParentHeaders.CheckedChanged, AddressOf Me.UiChkShowParentHeaders_CheckedChanged
                AddHandler chkAlternatingRows.CheckedChanged, AddressOf Me.chkAlternatingRows_CheckedChanged
            End If
        Catch ex As Exception
            LogError.Write(ex, "ReadGridProperties")
        End Try
    End Sub

    ''' <summary>
    ''' Like the other write-back handlers, this assumes GridEx is set and fires on every selection
    ''' change, including those made in ReadGridProperties.
    ''' </summary>
    Private Sub cboGridlines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGridlines.SelectedIndexChanged
        Me.GridEx.GridLines = CType(cboGridlines.SelectedItem, Janus.Windows.GridEX.GridLines)
    End Sub

    Private Sub cboGridlineStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGridlineStyle.SelectedIndexChanged
        Me.GridEx.GridLineStyle = CType(cboGridlineStyle.SelectedItem, Janus.Windows.GridEX.GridLineStyle)
    End Sub

    ''' <summary>
    ''' This handler and the ones below it are attached only by AddHandler in ReadGridProperties,
    ''' never by a Handles clause.
    ''' </summary>
    Private Sub chkAlternatingRows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.GridEx.AlternatingColors = chkAlternatingRows.Checked
    End Sub

    ''' <summary>
    ''' Maps the checkbox onto the grid's three-state InheritableBoolean, using only True or False
    ''' and never the inherited state.
    ''' </summary>
    Private Sub UiChkShowParentHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkShowParentHeaders.Checked Then
            Me.GridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Changes only the first child table, matching what ReadGridProperties reads; the box is
    ''' disabled when no child table exists.
    ''' </summary>
    Private Sub UiChkShowChildHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkShowChildHeaders.Checked Then
            Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Sub UiChkRepeatParentHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If UiChkRepeatParentHeaders.Checked Then
            Me.GridEx.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    Private Sub chkAllowRemoveColumns_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkAllowRemoveColumns.Checked Then
            Me.GridEx.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Applies the chosen enum value directly; the combo items come from FillComboWithEnumValues.
    ''' </summary>
    Private Sub cboTotalRowPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.GridEx.TotalRowPosition = CType(cboTotalRowPosition.SelectedItem, Janus.Windows.GridEX.TotalRowPosition)
    End Sub

    Private Sub cboEnterKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.GridEx.EnterKeyBehavior = CType(cboEnterKey.SelectedItem, Janus.Windows.GridEX.EnterKeyBehavior)
    End Sub

    ''' <summary>
    ''' Changing scroll bars also decides column auto-resize: with a horizontal bar, columns keep
    ''' their widths, and without one they are stretched to fit.
    ''' </summary>
    Private Sub cboScrollBars_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.GridEx.ScrollBars = CType(cboScrollBars.SelectedItem, Janus.Windows.GridEX.ScrollBars)
        ' For example, Vertical turns auto-resize on, while Both turns it off and widens each
        ' visible column by 5.
        Select Case Me.GridEx.ScrollBars
            Case Janus.Windows.GridEX.ScrollBars.Horizontal
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.Automatic
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.Both
                SetAutoSize(False)
            Case Janus.Windows.GridEX.ScrollBars.None
                SetAutoSize(True)
            Case Janus.Windows.GridEX.ScrollBars.Vertical
                SetAutoSize(True)
        End Select
    End Sub

    ''' <summary>
    ''' Any text other than the exact "No - horizontal scroll ON" label, compared after upper-casing
    ''' both sides, turns auto-resize on.
    ''' </summary>
    Private Sub cboAutoSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender is read late-bound through its text property; here it is cboAutoSize.
        Dim strName As String = sender.text.ToString().ToUpper
        If strName = "No - horizontal scroll ON".ToUpper Then
            SetAutoSize(False)
        Else
            SetAutoSize(True)
        End If
    End Sub

    ''' <summary>
    ''' False turns off auto-resize and widens every visible root column by 5. Each such call adds
    ''' another 5, so choosing "No" repeatedly keeps widening the columns. True only re-enables
    ''' auto-resize.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)
        If Not lStatus Then
            Me.GridEx.ColumnAutoResize = False
            ' Only root-table columns are widened; child-table columns keep their widths.
            For Each x As Janus.Windows.GridEX.GridEXColumn In Me.GridEx.RootTable.Columns
                If x.Visible Then
                    x.Width = x.Width + 5
                End If
            Next
        Else
            Me.GridEx.ColumnAutoResize = True
        End If
    End Sub

    ''' <summary>
    ''' The advanced style dialog is modal and gets this form's grid. Using disposes it once
    ''' ShowDialog returns, whatever the result.
    ''' </summary>
    Private Sub uiBtnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdvanced.Click
        Try
            Using f As New Gallanex.Common.Classes.frmFormatStylesAdvanced
                f.Grid = Me.GridEx
                f.ShowDialog()
            End Using
        Catch ex As Exception
            LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens on the grid's current row font, and the font is replaced only when the user
    ''' confirms with OK.
    ''' </summary>
    Private Sub btnGridBaseFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridBaseFont.Click
        Try
            Dim fntDiag As New FontDialog
            fntDiag.Font = Me.GridEx.RowFormatStyle.Font
            If fntDiag.ShowDialog() = DialogResult.OK Then
                Me.GridEx.RowFormatStyle.Font = fntDiag.Font
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnGridBaseFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on SelectedColorChanged, so each color picked is applied at once
    ''' as the row background.
    ''' </summary>
    Private Sub UiColorButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged
        Me.GridEx.RowFormatStyle.BackColor = UiColorButton1.SelectedColor
    End Sub


    ''' <summary>
    ''' Runs in two passes: first it records which hidden columns to drop and ticks the group box of
    ''' each table still in use, then it removes those columns. Finally it fixes the boxes the host
    ''' table requires and throws for an unsupported host, which is logged.
    ''' </summary>
    Private Sub UpdateTableSelection()
        Try
            Dim ColumnsToRemove As New ArrayList
            Dim ColumnsToKeep As New ArrayList
            For Each Column As Janus.Windows.GridEX.GridEXColumn In Me.GridEx.RootTable.Columns
                ' A hidden column is kept only if it is the entity's key. For an entity "Contact",
                ' that is the column whose upper-cased DataMember is "CONTACT CONTACTID".
                If Column.Visible = False And Not Column.DataMember.ToUpper = EntityName.ToUpper & " " & EntityName.ToUpper & "ID" Then
                    ColumnsToRemove.Add(Column.Key)
                Else
                    ' The table part is the DataMember text before its first space, so "COMPANY
                    ' NAME" gives "COMPANY". A DataMember with no space makes IndexOf return -1,
                    ' Substring throws, and the rest of the method is skipped after logging.
                    Dim strTableName As String = Column.DataMember.Substring(0, Column.DataMember.ToUpper.IndexOf(" "))
                    Select Case strTableName
                        Case "CONTACT"
                            chkShowContactColumns.Checked = True
                        Case "COMPANY"
                            chkShowCompanyColumns.Checked = True
                        Case "GROUP"
                            chkShowGroupColumns.Checked = True
                        Case "OPPORTUNITY"
                            chkShowOpportunityColumns.Checked = True
                        Case "ACTIVITY", "TOOLKITEXTENDED_ACTV"
                            chkShowActivittyColumns.Checked = True
                        Case Else
                            If Not strTableName.ToUpper = EntityName.ToUpper Then chkShowParentTableColumns.Checked = True
                    End Select
                End If
            Next

            ' Removal happens after the loop because changing the Columns collection while For
            ' Each walks it would throw.
            For Each strColumnName As String In ColumnsToRemove
                GridEx.RootTable.Columns.Remove(strColumnName)
            Next

            ' Each host table forces its own column group on and locks that box, and hides the
            ' parent-table option. The ACTV and TKExActr branches set up parent tables
            ' differently.
            Select Case HostTableName
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Cont
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                Case Gallanex.Common.Classes.ACTData.ACTTableName.primaryText
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Cmpy
                    chkShowCompanyColumns.Checked = True
                    chkShowCompanyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Grp
                    chkShowGroupColumns.Checked = True
                    chkShowGroupColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Opp
                    chkShowOpportunityColumns.Checked = True
                    chkShowOpportunityColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Actr
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                Case Gallanex.Common.Classes.ACTData.ACTTableName.HResourceGroup
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                Case Gallanex.Common.Classes.ACTData.ACTTableName.ACTV
                    chkShowActivittyColumns.Checked = True
                    chkShowParentTableColumns.Enabled = True
                    chkShowParentTableColumns.Visible = True
                    UiCboDisplayParent.Visible = False

                    ' The box is checked only when the database's tracking switch is exactly
                    ' "TRUE". Its caption becomes the stored custom table name, which may be
                    ' empty.
                    chkShowParentTableColumns.Checked = IIf(
                    Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE",
                    True, False)
                    chkShowParentTableColumns.Text = Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")

                Case Gallanex.Common.Classes.ACTData.ACTTableName.TKExActr
                    ' ParentEntity is read as bit flags: 1 contact, 2 group, 4 company, 8
                    ' opportunity. For example, a value of 5 enables only the contact and company
                    ' boxes.
                    Dim contact As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 1) = 1
                    Dim company As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 4) = 4
                    Dim group As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 2) = 2
                    Dim opportunity As Boolean = (CInt(EntityManager.ManagedEntity.ParentEntity) And 8) = 8
                    chkShowContactColumns.Enabled = contact
                    chkShowCompanyColumns.Enabled = company
                    chkShowGroupColumns.Enabled = group
                    chkShowOpportunityColumns.Enabled = opportunity
                    chkShowActivittyColumns.Enabled = False
                ' Any other host table throws. The catch below logs it, after the hidden columns
                ' have already been removed.
                Case Else
                    Throw New Exception("Customize Columns Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "ColumnsPopulateFields")
        End Try
    End Sub


    ''' <summary>
    ''' Joined from frmDesignerMobile: the pivot's options follow "show pivot"; the pivot needs the
    ''' whole data table, so the virtual mode switches (its Shared event tells the open views first).
    ''' </summary>
    Private Sub chkShowPivot_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowPivot.CheckedChanged
        Try
            Me.pnlPivotLayouts.Enabled = chkShowPivot.Checked
            Me.chkPivotShowCaption.Enabled = chkShowPivot.Checked
            Me.chkPivotShowToolbar.Enabled = chkShowPivot.Checked

            ' The event carries the new mode while VirtualMode still holds the old one. Listeners
            ' therefore act before the form's own state flips. Each toggle of the box flips the
            ' mode, whichever way it goes.
            RaiseEvent VirtualModeSwitchEvent(Me, Not VirtualMode)
            VirtualMode = Not VirtualMode

            ' Both the chart and the pivot are rebound to the full entity table on every toggle,
            ' including when the pivot is being hidden.
            ChartControl1.DataSource = EntityDataTable
            PivotControl1.DataSource = EntityDataTable
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkShowPivot_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The chart's options follow "show chart", as the pivot's follow "show pivot".
    ''' </summary>
    Private Sub chkShowChart_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowChart.CheckedChanged
        Try
            Me.pnlChartLayouts.Enabled = chkShowChart.Checked
            Me.chkChartShowCaption.Enabled = chkShowChart.Checked
            Me.chkChartShowToolbar.Enabled = chkShowChart.Checked
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkShowChart_CheckedChanged")
        End Try
    End Sub

End Class
