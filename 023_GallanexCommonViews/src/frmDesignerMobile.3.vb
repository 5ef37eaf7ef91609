' Loads saved display preferences and the live grid's settings into this designer's option
' controls, and writes each later control change straight back to the grid. InitilizeOptions reads
' string preferences, mostly under keys made of the view mode, the tab mode and a setting name,
' into checkboxes and the virtual mode list. InitilizeStyle fills the enum lists and the preview
' panel field, then calls ReadGridProperties. ReadGridProperties copies GridEx properties into
' controls while their handlers are detached, and reattaches them at the end. Each handler then
' pushes one control's value into GridEx, so GridEx must be set before any of them fires.
#Region " Namespaces "
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.ActivityServices
Imports Act.Framework
Imports Microsoft.Win32.TaskScheduler
Imports System.Windows.Forms
Imports System.Drawing
Imports Act.Framework.Activities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
#End Region

Partial Public Class frmDesignerMobile
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region " Methods "

#Region " Private "

    ''' <summary>
    ''' Builds each key as view mode, tab mode and setting name joined by dots, e.g.
    ''' "Taskbar.&lt;tab mode&gt;.Show.TotalRow". Comparisons are exact and case-sensitive. Settings
    ''' tested only against "TRUE" default to whatever the designer set, and those tested against
    ''' "FALSE" default to checked. Any error stops the remaining settings from loading and is
    ''' logged.
    ''' </summary>
    Private Sub InitilizeOptions()
        Try

            'Show Totals ?
            Dim sShowTotals As String
            sShowTotals = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.TotalRow")

            ' Any stored value other than exactly "TRUE", including an empty one, leaves the total
            ' row unchecked.
            If sShowTotals = "TRUE" Then
                chkTotalRow.Checked = True
            Else
                chkTotalRow.Checked = False
            End If

            'Show the filter panels in the datasets
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Panels.Filter.AutoHide") = "TRUE" Then
                chkAutoFilterPanels.Checked = True
            End If

            'Lock the filter panels in the datasets
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Panels.Filter.Locked") = "TRUE" Then
                chkLockFilterPanels.Checked = True
            End If

            ' Only an explicit "FALSE" hides the caption, so a missing preference shows it.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Panels.Chart.Caption") = "FALSE" Then
                chkChartShowCaption.Checked = False
            Else
                chkChartShowCaption.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Panels.Pivot.Caption") = "FALSE" Then
                chkPivotShowCaption.Checked = False
            Else
                chkPivotShowCaption.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Chart.Component.Toolbar.Visible") = "FALSE" Then
                chkChartShowToolbar.Checked = False
            Else
                chkChartShowToolbar.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Pivot.Component.Toolbar.Visible") = "FALSE" Then
                chkPivotShowToolbar.Checked = False
            Else
                chkPivotShowToolbar.Checked = True
            End If

            'Show & position rows ?
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "List.Visible") = "TRUE" Then
                chkShowGridEx.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Pivot.Visible") = "TRUE" Then
                chkShowPivot.Checked = True
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Chart.Visible") = "TRUE" Then
                chkShowChart.Checked = True
            End If

            ' At least one of list, pivot or chart must be shown. With none stored, the list is
            ' chosen, and this change also runs chkShowGridEx_CheckedChanged to enable the list
            ' options.
            If chkShowGridEx.Checked = False And chkShowPivot.Checked = False And chkShowChart.Checked = False Then
                chkShowGridEx.Checked = True
            End If

            'em-16175 - Hiding Show Child Tree checkbox
            chkShowChildTree.Visible = False
            ' Activity and project phase tables each change which checkboxes are visible. For any
            ' other table the Outlook tasks checkbox keeps its designer visibility.
            chkTaskListShowUserData.Visible = False
            If HostTableName = ACTTableName.ACTACTIVITY Then
                chkShowCompleted.Text = "Show Cleared"
                chkTaskListShowUserData.Visible = True
                chkShowOutlookTasks.Visible = True

                ' This preference key has no view or tab mode prefix, so one value is shared by
                ' every view.
                If PreferencesEntity.GetValue("TaskList.Show.OutlookTasks") = "TRUE" Then
                    chkShowOutlookTasks.Checked = True
                Else
                    chkShowOutlookTasks.Checked = False
                End If
            ElseIf HostTableName = ACTTableName.ACTPROJECTPHASE Then
                ' The child tree checkbox is shown again only for project phases. Every other
                ' table leaves it hidden.
                chkShowChildTree.Visible = True
                chkShowOutlookTasks.Visible = False
            End If

            ' Show / hide completed

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.Completed") = "TRUE" Then
                chkShowCompleted.Checked = True
            End If


            'Show the parent columns in Grey ?
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "ParentFields.HighLight") = "TRUE" Then
                chkParentColumnsGrey.Checked = True
            End If

            'Show the parent columns in Italic style?
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "ParentFields.Italic") = "FALSE" Then
                chkParentColumnsItalic.Checked = False
            Else
                chkParentColumnsItalic.Checked = True
            End If

            'Refresh On Navigate ( default is true )
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Refresh.OnNavigate") = "FALSE" Then
                chkRefreshOnNavigate.Checked = False
            Else
                chkRefreshOnNavigate.Checked = True
            End If

            ' Show Private Activities
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.Private") = "TRUE" Then
                chkShowPrivate.Checked = True
            End If

            'Sticky Filters
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Filters.Sticky") = "TRUE" Then
                chkStickyFilters.Checked = True
            End If

            'One row per record?
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.OneRowPerRecord") = "TRUE" Then
                chkShowOneRowPerRecord.Checked = True
            End If

            'Filter row?
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.FilterRow") = "TRUE" Then
                chkShowFilterRow.Checked = True
            End If


            'Show ChildTree ?
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.ChildTree") = "TRUE" Then
                chkShowChildTree.Checked = True
            End If

            'Show Task List UserData ?
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.TaskList.UserData") = "TRUE" Then
                chkTaskListShowUserData.Checked = True
            End If

            'em-12897 Reports won't load data in virtual mode on the HP Proliant
            If EntityViewMode = GallanexEnumorators.EntityViewMode.ReportDesigner Then
                ' In the report designer the extra options button is hidden and the virtual mode
                ' list is neither filled nor selected.
                uiBtnDataMoreOptions.Visible = False
            Else
                cboVirtualMode.Items.Clear()
                ' Inside this Else the view mode is never ReportDesigner, so only Taskbar gets the
                ' second set of labels. Both sets keep the same order, so a stored index means the
                ' same choice in either: 0 Automatic, 1 Always ON, 2 Always OFF. The saved value
                ' is used directly as SelectedIndex, an empty one as 0. A value that cannot serve as
                ' an index from 0 to 2 raises an error, which the Catch logs.
                If EntityViewMode <> GallanexEnumorators.EntityViewMode.ReportDesigner And EntityViewMode <> GallanexEnumorators.EntityViewMode.Taskbar Then
                    cboVirtualMode.Items.AddRange(New Object() {"Automatic ( ON )", _
                                                                "Always ON ( default )", _
                                                                "Always OFF"})

                Else
                    cboVirtualMode.Items.AddRange(New Object() {"Automatic ( default )", _
                                                                "Always ON", _
                                                                "Always OFF"})


                End If
                'em-4896 - Load virtual mode setting (default 0)
                Dim virtualModeValue As String = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "VirtualMode.Preference")
                If String.IsNullOrEmpty(virtualModeValue) Then virtualModeValue = "0"
                cboVirtualMode.SelectedIndex = virtualModeValue
            End If

        Catch ex As Exception
            LogError.Write(ex, "InitilizeOptions")
        End Try

    End Sub

    ''' <summary>
    ''' Each option here affects only the list, so they are usable only while the list is shown.
    ''' Pivot and chart options are not touched.
    ''' </summary>
    Private Sub chkShowGridEx_CheckedChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles chkShowGridEx.CheckedChanged

        pnlListVirtualMode.Enabled = (chkShowGridEx.Checked)
        chkShowCompleted.Enabled = (chkShowGridEx.Checked)
        chkShowPrivate.Enabled = (chkShowGridEx.Checked)
        chkAutoFilterPanels.Enabled = (chkShowGridEx.Checked)
        chkLockFilterPanels.Enabled = (chkShowGridEx.Checked)
        chkShowFilterRow.Enabled = (chkShowGridEx.Checked)
        chkShowChildTree.Enabled = (chkShowGridEx.Checked)
        chkShowOneRowPerRecord.Enabled = (chkShowGridEx.Checked)

    End Sub

    ''' <summary>
    ''' Order matters: the enum lists must hold their values before ReadGridProperties selects the
    ''' grid's current ones. A failure part way through is logged and skips the remaining steps.
    ''' </summary>
    Private Sub InitilizeStyle()

        Try

            ' Items are added to whatever each list already holds, so each list is filled once per
            ' form.
            FillComboWithEnumValues(cboTotalRowPosition, GetType(Janus.Windows.GridEX.TotalRowPosition))
            FillComboWithEnumValues(cboEnterKey, GetType(Janus.Windows.GridEX.EnterKeyBehavior))
            FillComboWithEnumValues(cboScrollBars, GetType(Janus.Windows.GridEX.ScrollBars))
            FillComboWithEnumValues(cboGridlines, GetType(Janus.Windows.GridEX.GridLines))
            FillComboWithEnumValues(cboGridlineStyle, GetType(Janus.Windows.GridEX.GridLineStyle))

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.PreviewPanel") = "TRUE" Then
                UiChkShowPreviewPanel.Checked = True
            Else
                UiChkShowPreviewPanel.Checked = False
            End If

            PopulateDataFields()
            ' The preview panel flag is read again after PopulateDataFields, so the checkbox ends
            ' up showing the stored value.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.PreviewPanel") = "TRUE" Then
                UiChkShowPreviewPanel.Checked = True
            Else
                UiChkShowPreviewPanel.Checked = False
            End If
            Dim sField As String = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show.PreviewPanel.Field")
            If sField Is String.Empty = False Then
                ' The loop reads the items PopulateDataFields has left in the list. The first item
                ' whose display name equals the stored field exactly is selected. If none matches,
                ' the selection stays as it was.
                For Each FieldDescriptor As Object In cboFieldPreviewPanel.Items
                    ' Activity items are cast to ActivityFieldDescriptor. For other entities
                    ' displayname is read late-bound from whatever object the list holds.
                    If EntityName.ToUpper = "ACTIVITY" Then
                        If DirectCast(FieldDescriptor, ActivityFieldDescriptor).DisplayName = sField Then
                            cboFieldPreviewPanel.SelectedItem = FieldDescriptor
                            Exit For
                        End If
                    Else
                        If FieldDescriptor.displayname = sField Then
                            cboFieldPreviewPanel.SelectedItem = FieldDescriptor
                            Exit For
                        End If
                    End If
                Next
            End If
            ' With no fields to choose from, both preview panel controls are disabled.
            UiChkShowPreviewPanel.Enabled = (cboFieldPreviewPanel.Items.Count <> 0)
            cboFieldPreviewPanel.Enabled = (cboFieldPreviewPanel.Items.Count <> 0)

            ReadGridProperties()
            UpdateImage()

        Catch ex As Exception
            LogError.Write(ex, "InitilizeStyle")
        End Try

    End Sub

    ''' <summary>
    ''' Fills a list with the boxed enum values themselves, not strings. They display their names,
    ''' and SelectedItem gives back a value that can be assigned straight to the matching grid
    ''' property.
    ''' </summary>
    Private Sub FillComboWithEnumValues(ByVal combo As ComboBox, ByVal enumType As Type) 'em-15993

        Dim aEnum As Array = [Enum].GetValues(enumType)
        ' Enum.GetValues returns a typed array, and AddRange needs Object(), so the values are
        ' copied into one of the same length. For an enum with 5 values, aVal has bounds 0 to 4.
        ' An empty enum gives bounds 0 to -1, and nothing is added.
        Dim aVal(aEnum.Length - 1) As Object
        aEnum.CopyTo(aVal, 0)
        combo.Items.AddRange(aVal)

    End Sub


#Region " Image Options "

    ''' <summary>
    ''' Handlers are detached first so that loading a control does not write back to the grid. For
    ''' example, setting the auto size text would otherwise call SetAutoSize(False) and widen every
    ''' column. When GridEx is Nothing, every control keeps its current state.
    ''' </summary>
    Private Sub ReadGridProperties()

        Try

            If Me.GridEx IsNot Nothing Then

                RemoveHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                RemoveHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                RemoveHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged
                RemoveHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                RemoveHandler chkAllowRemoveColumns.CheckedChanged, AddressOf chkAllowRemoveColumns_CheckedChanged
                RemoveHandler UiChkRepeatParentHeaders.CheckedChanged, AddressOf UiChkRepeatParentHeaders_CheckedChanged
                RemoveHandler UiChkShowChildHeaders.CheckedChanged, AddressOf UiChkShowChildHeaders_CheckedChanged
                RemoveHandler UiChkShowParentHeaders.CheckedChanged, AddressOf UiChkShowParentHeaders_CheckedChanged
                RemoveHandler chkAlternatingRows.CheckedChanged, AddressOf chkAlternatingRows_CheckedChanged


                '---------------------------------------------
                'Row colours
                '---------------------------------------------
                UiColorButton1.SelectedColor = Me.GridEx.RowFormatStyle.BackColor
                chkAlternatingRows.Checked = Me.GridEx.AlternatingColors


                '--------------------------------------------------
                'em-4139 Navigate using Single Left Mouse Click
                '--------------------------------------------------
                Me.GridEx.DelayEditionOnClick = False


                '--------------------------------------------------
                'TreeLines ( em-4032 )
                '--------------------------------------------------
                Me.GridEx.TreeLines = True
                Me.GridEx.TreeLineColor = Color.Blue


                '---------------------------------------------
                'ParentColumns
                '---------------------------------------------
                If Me.GridEx.RootTable.ChildTables.Count Then
                    If Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                        UiChkShowChildHeaders.Checked = True
                    Else
                        UiChkShowChildHeaders.Checked = False
                    End If
                Else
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

                ' The grid line lists use Handles and stay attached, so these selections write the
                ' same values back to GridEx.
                cboGridlines.SelectedItem = Me.GridEx.GridLines
                cboGridlineStyle.SelectedItem = Me.GridEx.GridLineStyle
                cboScrollBars.SelectedItem = Me.GridEx.ScrollBars

                'Reading AutoSize
                If Me.GridEx.ColumnAutoResize Then
                    ' The text is set while the auto size handler is detached.
                    ' cboAutoSize_SelectedIndexChanged later compares against this same wording.
                    cboAutoSize.Text = "Yes - horizontal scroll OFF"
                Else
                    cboAutoSize.Text = "No - horizontal scroll ON"
                End If

                cboTotalRowPosition.SelectedItem = Me.GridEx.TotalRowPosition
                cboEnterKey.SelectedItem = Me.GridEx.EnterKeyBehavior


                AddHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                AddHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                AddHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged
                AddHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                ' The checkbox is set before its handler is reattached, so loading it changes
                ' nothing on the grid.
                chkAllowRemoveColumns.Checked = (Me.GridEx.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True)
                AddHandler chkAllowRemoveColumns.CheckedChanged, AddressOf chkAllowRemoveColumns_CheckedChanged
                AddHandler UiChkRepeatParentHeaders.CheckedChanged, AddressOf UiChkRepeatParentHeaders_CheckedChanged
                AddHandler UiChkShowChildHeaders.CheckedChanged, AddressOf UiChkShowChildHeaders_CheckedChanged
                AddHandler UiChkShowParentHeaders.CheckedChanged, AddressOf UiChkShowParentHeaders_CheckedChanged
                AddHandler chkAlternatingRows.CheckedChanged, AddressOf chkAlternatingRows_CheckedChanged

            End If

        Catch ex As Exception
            LogError.Write(ex, "ReadGridProperties")
        End Try

    End Sub

    Private Sub cboGridlines_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cboGridlines.SelectedIndexChanged

        ' SelectedItem is a boxed GridLines value from FillComboWithEnumValues, so it is assigned
        ' back without lookup.
        Me.GridEx.GridLines = cboGridlines.SelectedItem

    End Sub

    Private Sub cboGridlineStyle_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cboGridlineStyle.SelectedIndexChanged

        Me.GridEx.GridLineStyle = cboGridlineStyle.SelectedItem

    End Sub

    Private Sub chkAlternatingRows_CheckedChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        ' Detached and reattached by ReadGridProperties, so only user changes reach the grid.
        Me.GridEx.AlternatingColors = chkAlternatingRows.Checked

    End Sub

    Private Sub UiChkShowParentHeaders_CheckedChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        If UiChkShowParentHeaders.Checked Then
            Me.GridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If

    End Sub

    Private Sub UiChkShowChildHeaders_CheckedChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        ' Only the first child table is changed. The checkbox is disabled when the grid has none.
        If UiChkShowChildHeaders.Checked Then
            Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If

    End Sub

    Private Sub UiChkRepeatParentHeaders_CheckedChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        If UiChkRepeatParentHeaders.Checked Then
            Me.GridEx.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.RepeatHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If

    End Sub

    Private Sub chkAllowRemoveColumns_CheckedChanged(
 ByVal sender As System.Object,
 ByVal e As System.EventArgs)

        If chkAllowRemoveColumns.Checked Then
            Me.GridEx.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.GridEx.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.False
        End If

    End Sub

    Private Sub cboTotalRowPosition_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        ' The boxed enum value from the list is assigned directly, as in the other enum lists.
        Me.GridEx.TotalRowPosition = cboTotalRowPosition.SelectedItem

    End Sub

    Private Sub cboEnterKey_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        Me.GridEx.EnterKeyBehavior = cboEnterKey.SelectedItem

    End Sub

    Private Sub cboScrollBars_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        Me.GridEx.ScrollBars = cboScrollBars.SelectedItem

        ' Automatic and Vertical switch column auto-resize on. None, Horizontal and Both switch it
        ' off, which also widens the visible columns by 5 pixels each time. The text of
        ' cboAutoSize is not updated here.
        Select Case Me.GridEx.ScrollBars
            Case Janus.Windows.GridEX.ScrollBars.Both

                SetAutoSize(False)

            Case Janus.Windows.GridEX.ScrollBars.None

                SetAutoSize(False)

            Case Janus.Windows.GridEX.ScrollBars.Vertical

                SetAutoSize(True)


            Case Janus.Windows.GridEX.ScrollBars.Automatic
                SetAutoSize(True)

            Case Janus.Windows.GridEX.ScrollBars.Horizontal

                SetAutoSize(False)

        End Select

    End Sub

    Private Sub cboAutoSize_SelectedIndexChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        ' Both sides are upper-cased, so the match ignores case. Any other text, including an
        ' empty one, turns auto-resize on.
        Dim sSelectedText As String = cboAutoSize.Text.ToString.ToUpper

        If sSelectedText = "No - horizontal scroll ON".ToUpper Then
            SetAutoSize(False)
        Else
            SetAutoSize(True)
        End If

    End Sub

    ''' <summary>
    ''' Off widens each visible root table column by 5 pixels, e.g. 100 to 105, and each further off
    ''' adds 5 more. Hidden columns and child table columns keep their width. On only sets
    ''' ColumnAutoResize and leaves the added widths in place.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)

        If lStatus = False Then

            Me.GridEx.ColumnAutoResize = False

            ' Make sure each column has a fixed width 
            For Each gridCol As Janus.Windows.GridEX.GridEXColumn In Me.GridEx.RootTable.Columns
                If (gridCol.Visible) Then gridCol.Width += 5
            Next

        Else
            Me.GridEx.ColumnAutoResize = True
        End If

    End Sub

    ''' <summary>
    ''' The advanced dialog receives this form's grid and runs modally. The Using block disposes it
    ''' when it closes.
    ''' </summary>
    Private Sub uiBtnAdvanced_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdvanced.Click

        Try
            Using frm As New frmFormatStylesAdvanced
                frm.Grid = Me.GridEx
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")
        End Try

    End Sub
    Private Sub btnGridBaseFont_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles btnGridBaseFont.Click

        Try
            Dim dlgFont As New FontDialog()
            ' The dialog opens on the grid's current row font, and only OK applies the chosen one.
            dlgFont.Font = Me.GridEx.RowFormatStyle.Font

            If dlgFont.ShowDialog() = DialogResult.OK Then
                Me.GridEx.RowFormatStyle.Font = dlgFont.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnGridBaseFont_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Despite its name this runs on SelectedColorChanged, so any colour change, including the one
    ''' made by ReadGridProperties, sets the row back colour.
    ''' </summary>
    Private Sub UiColorButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged

        Me.GridEx.RowFormatStyle.BackColor = UiColorButton1.SelectedColor

    End Sub


#End Region

#End Region


#End Region

End Class
