' Loads saved view preferences and the grid's current settings into the designer's Options and
' Styles tabs, and writes style changes straight back to the grid. InitilizeOptions reads string
' flags from PreferencesEntity under keys built from EntityViewMode and EntityTabMode, then sets
' the checkboxes and the virtual-mode combo. chkShowGridEx_CheckedChanged then enables or disables
' the options that apply only to the list. InitilizeStyle fills the style combos with enum values,
' selects the preview-panel field and calls ReadGridProperties, which copies GridEx's settings
' into the controls while most of their write-back handlers are detached. After that, each handler
' pushes its control's value into GridEx at once, and the scroll-bar and auto-size choices both go
' through SetAutoSize.
Imports System.IO.Packaging
Imports Act.Framework.Activities
Imports Act.Framework.ComponentModel
Imports Act.Framework.Forms
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Reporting.Query
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Mail
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Gallanex.Common.UI
Imports Gallanex.interfaces
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts.Designer
Imports Gallanex.Common.Utilities.ToolKits
Imports Janus.Data

Partial Public Class frmDesigner
    Inherits FormGallanex

#Region "OPTIONS TAB"

    ''' <summary>
    ''' Each key is the view mode and the tab mode joined by dots, followed by a suffix, such as
    ''' "&lt;ViewMode&gt;.&lt;TabMode&gt;.Show.TotalRow". Values are compared with the exact
    ''' upper-case strings "TRUE" and "FALSE", so a stored "true" matches neither.
    ''' </summary>
    Private Sub InitilizeOptions()
        Try

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.TotalRow") = "TRUE" Then chkTotalRow.Checked = True Else chkTotalRow.Checked = False
            ' Lines of this form can only check a box; a missing or different value leaves the box
            ' in its designer state.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels" & "." & "Filter" & "." & "AutoHide") = "TRUE" Then chkAutoFilterPanels.Checked = True
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels" & "." & "Filter" & "." & "Locked") = "TRUE" Then chkLockFilterPanels.Checked = True


            ' These options default to on: only the exact string "FALSE" clears them, so any other
            ' value, including an empty one, shows the caption or toolbar.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels" & "." & "Chart" & "." & "Caption") = "FALSE" Then chkChartShowCaption.Checked = False Else chkChartShowCaption.Checked = True
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels" & "." & "Pivot" & "." & "Caption") = "FALSE" Then chkPivotShowCaption.Checked = False Else chkPivotShowCaption.Checked = True


            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart" & "." & "Component" & "." & "Toolbar" & "." & "Visible") = "FALSE" Then chkChartShowToolbar.Checked = False Else chkChartShowToolbar.Checked = True
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot" & "." & "Component" & "." & "Toolbar" & "." & "Visible") = "FALSE" Then chkPivotShowToolbar.Checked = False Else chkPivotShowToolbar.Checked = True
            'Showing
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "List" & "." & "Visible") = "TRUE" Then chkShowGridEx.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Pivot" & "." & "Visible") = "TRUE" Then chkShowPivot.Checked = True
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Chart" & "." & "Visible") = "TRUE" Then chkShowChart.Checked = True

            ' At least one of list, pivot and chart must be shown. With none stored, the list is
            ' turned on, and that change raises chkShowGridEx_CheckedChanged, which enables the
            ' list's dependent options.
            If chkShowGridEx.Checked = False And chkShowPivot.Checked = False And chkShowChart.Checked = False Then chkShowGridEx.Checked = True

            ' The task and note boxes start hidden and are shown only for the matching host table;
            ' for any other table chkShowOutlookTasks keeps its designer visibility.
            chkShowChildTree.Visible = False
            chkTaskListShowUserData.Visible = False
            If HostTableName = ACTTableName.Tasks Then
                chkShowCompleted.Text = "Show Cleared"
                chkTaskListShowUserData.Visible = True
                chkShowOutlookTasks.Visible = True
                ' Unlike the other keys, this one has no view or tab prefix, so the Outlook tasks
                ' choice is shared by every view.
                If PreferencesEntity.GetValue("TaskList.Show.OutlookTasks") = "TRUE" Then
                    chkShowOutlookTasks.Checked = True
                Else
                    chkShowOutlookTasks.Checked = False
                End If
            ElseIf HostTableName = ACTTableName.Notes Then
                chkShowChildTree.Visible = True
                chkShowOutlookTasks.Visible = False
            End If
            ' This is read after the table branch, so the "Show Cleared" box on Tasks uses the
            ' same Show.Completed key as other tables.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "Completed") = "TRUE" Then chkShowCompleted.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "ParentFields" & "." & "HighLight") = "TRUE" Then chkParentColumnsGrey.Checked = True


            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "ParentFields" & "." & "Italic") = "FALSE" Then chkParentColumnsItalic.Checked = False Else chkParentColumnsItalic.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Refresh" & "." & "OnNavigate") = "FALSE" Then chkRefreshOnNavigate.Checked = False Else chkRefreshOnNavigate.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "Private") = "TRUE" Then chkShowPrivate.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Filters" & "." & "Sticky") = "TRUE" Then chkStickyFilters.Checked = True


            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "OneRowPerRecord") = "TRUE" Then chkShowOneRowPerRecord.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "FilterRow") = "TRUE" Then chkShowFilterRow.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "ChildTree") = "TRUE" Then chkShowChildTree.Checked = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "TaskList.UserData") = "TRUE" Then chkTaskListShowUserData.Checked = True
            ' Preview mode hides the extra data options and never fills or selects the
            ' virtual-mode combo.
            If EntityViewMode = GallanexEnumorators.EntityViewMode.Preview Then
                uiBtnDataMoreOptions.Visible = False
            Else

                ' Clearing first stops a repeated initialization from appending a second set of
                ' items.
                cboVirtualMode.Items.Clear()
                ' Both lists keep the same index order (0 Automatic, 1 Always ON, 2 Always OFF),
                ' so a stored index means the same setting in every view. Only the label marked as
                ' default differs: ON for views other than List and Calendar, Automatic for those
                ' two.
                If EntityViewMode <> GallanexEnumorators.EntityViewMode.List And EntityViewMode <> GallanexEnumorators.EntityViewMode.Calendar Then
                    cboVirtualMode.Items.AddRange(New Object() {"Automatic ( ON )", "Always ON ( default )", "Always OFF"})
                Else
                    cboVirtualMode.Items.AddRange(New Object() {"Automatic ( default )", "Always ON", "Always OFF"})
                End If
                ' The stored string is converted to an index on assignment. An empty value selects
                ' 0, the view's default. A non-numeric value throws InvalidCastException, and a number
                ' outside 0 to 2 throws ArgumentOutOfRangeException. Both are only logged; this is
                ' the last step, so nothing else is skipped.
                Dim virtualModeValue As String = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "VirtualMode" & "." & "Preference")
                If String.IsNullOrEmpty(virtualModeValue) Then virtualModeValue = "0"
                cboVirtualMode.SelectedIndex = virtualModeValue

            End If

        Catch ex As Exception
            ' An exception ends the method here, so every preference after the failing step keeps
            ' its designer value.
            LogError.Write(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Options that affect only the list grid follow the list checkbox; the total row,
    ''' parent-column, sticky-filter, refresh, pivot and chart options stay enabled either way.
    ''' </summary>
    Private Sub chkShowGridEx_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowGridEx.CheckedChanged
        pnlListVirtualMode.Enabled = chkShowGridEx.Checked
        chkShowCompleted.Enabled = chkShowGridEx.Checked
        chkShowPrivate.Enabled = chkShowGridEx.Checked
        chkAutoFilterPanels.Enabled = chkShowGridEx.Checked
        chkLockFilterPanels.Enabled = chkShowGridEx.Checked
        chkShowFilterRow.Enabled = chkShowGridEx.Checked
        chkShowChildTree.Enabled = chkShowGridEx.Checked
        chkShowOneRowPerRecord.Enabled = chkShowGridEx.Checked
        pnlColumnLayouts.Enabled = chkShowGridEx.Checked
    End Sub

#End Region

#Region "LAYOUT TAB"

#End Region


#Region "STYLES TAB"

    ''' <summary>
    ''' The combos must be filled before ReadGridProperties runs, because it selects their items by
    ''' the grid's current enum values.
    ''' </summary>
    Private Sub InitilizeStyle()
        Try

            FillComboWithEnumValues(cboTotalRowPosition, GetType(TotalRowPosition))
            FillComboWithEnumValues(cboEnterKey, GetType(EnterKeyBehavior))
            FillComboWithEnumValues(cboScrollBars, GetType(ScrollBars))
            FillComboWithEnumValues(cboGridlines, GetType(GridLines))
            FillComboWithEnumValues(cboGridlineStyle, GetType(GridLineStyle))

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "PreviewPanel") = "TRUE" Then UiChkShowPreviewPanel.Checked = True Else UiChkShowPreviewPanel.Checked = False

            ' The preview-panel field list is filled here so that the stored field name can be
            ' matched against it below.
            PopulateDataFields()


            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "PreviewPanel") = "TRUE" Then UiChkShowPreviewPanel.Checked = True Else UiChkShowPreviewPanel.Checked = False
            Dim value As String
            value = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Show" & "." & "PreviewPanel" & "." & "Field")

            If Not value Is String.Empty Then

                ' The stored display name is matched against each item; the first match is
                ' selected, and if none matches the selection stays as it was. Activity entities
                ' (compared without regard to case) hold ActivityFieldDescriptor items. Any other
                ' entity's items are read through late binding and need a displayname member.
                For Each itm As Object In cboFieldPreviewPanel.Items
                    If EntityName.ToUpper = "ACTIVITY" Then
                        If CType(itm, ActivityFieldDescriptor).DisplayName = value Then
                            cboFieldPreviewPanel.SelectedItem = itm
                            Exit For
                        End If
                    Else
                        If itm.displayname = value Then
                            cboFieldPreviewPanel.SelectedItem = itm
                            Exit For
                        End If
                    End If
                Next
            End If

            ' With no fields to offer, both controls are disabled, but a checked preview box stays
            ' checked.
            UiChkShowPreviewPanel.Enabled = cboFieldPreviewPanel.Items.Count <> 0
            cboFieldPreviewPanel.Enabled = cboFieldPreviewPanel.Items.Count <> 0

            ReadGridProperties()
            UpdateImage()
        Catch ex As Exception
            LogError.Write(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The items are the boxed enum values themselves, so the list shows their names and
    ''' SelectedItem can be set directly from a grid enum property. Items are appended without
    ''' clearing, so filling a combo twice lists each value twice.
    ''' </summary>
    Private Sub FillComboWithEnumValues(combo As ComboBox, enumType As Type)
        Dim enumTypeArray As Array = System.Enum.GetValues(enumType)
        Dim lStyles(enumTypeArray.Length - 1) As Object

        enumTypeArray.CopyTo(lStyles, 0)
        combo.Items.AddRange(lStyles)
    End Sub

    ''' <summary>
    ''' Handlers attached with AddHandler are detached while the controls load, so showing the
    ''' grid's values doesn't write them back; in the scroll-bar case it also avoids widening
    ''' columns through SetAutoSize. The gridline combos and the color button are wired with
    ''' Handles, so their handlers stay active and write the same value back.
    ''' </summary>
    Private Sub ReadGridProperties()
        Try
            If Not Me.GridEx Is Nothing Then
                RemoveHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                RemoveHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                RemoveHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged
                RemoveHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                RemoveHandler chkAllowRemoveColumns.CheckedChanged, AddressOf chkAllowRemoveColumns_CheckedChanged
                RemoveHandler UiChkRepeatParentHeaders.CheckedChanged, AddressOf UiChkRepeatParentHeaders_CheckedChanged
                RemoveHandler UiChkShowChildHeaders.CheckedChanged, AddressOf UiChkShowChildHeaders_CheckedChanged
                RemoveHandler UiChkShowParentHeaders.CheckedChanged, AddressOf UiChkShowParentHeaders_CheckedChanged

                RemoveHandler chkAlternatingRows.CheckedChanged, AddressOf chkAlternatingRows_CheckedChanged

                UiColorButton1.SelectedColor = Me.GridEx.RowFormatStyle.BackColor
                chkAlternatingRows.Checked = Me.GridEx.AlternatingColors
                ' These three grid settings are forced each time the properties are read, whatever
                ' the grid had before.
                Me.GridEx.DelayEditionOnClick = False
                Me.GridEx.TreeLines = True
                Me.GridEx.TreeLineColor = System.Drawing.Color.Blue

                ' A grid with no child tables gets a disabled child-header box, because that box's
                ' handler reads ChildTables(0), which such a grid doesn't have.
                If Me.GridEx.RootTable.ChildTables.Count <> 0 Then
                    If Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = InheritableBoolean.True Then
                        UiChkShowChildHeaders.Checked = True
                    Else
                        UiChkShowChildHeaders.Checked = False
                    End If
                Else
                    UiChkShowChildHeaders.Enabled = False
                End If

                ' Only InheritableBoolean.True checks these boxes; any other value, such as an
                ' inherited default, shows as unchecked.
                If Me.GridEx.ColumnHeaders = InheritableBoolean.True Then
                    UiChkShowParentHeaders.Checked = True
                Else
                    UiChkShowParentHeaders.Checked = False
                End If

                If Me.GridEx.RepeatHeaders = InheritableBoolean.True Then
                    UiChkRepeatParentHeaders.Checked = True
                Else
                    UiChkRepeatParentHeaders.Checked = False
                End If


                cboGridlines.SelectedItem = Me.GridEx.GridLines
                cboGridlineStyle.SelectedItem = Me.GridEx.GridLineStyle
                cboScrollBars.SelectedItem = Me.GridEx.ScrollBars

                ' These two texts must match the string compared in
                ' cboAutoSize_SelectedIndexChanged, where only the "No" text turns auto-resize
                ' off.
                If Me.GridEx.ColumnAutoResize = False Then
                    cboAutoSize.Text = "No - horizontal scroll ON"
                Else
                    cboAutoSize.Text = "Yes - horizontal scroll OFF"
                End If

                cboTotalRowPosition.SelectedItem = Me.GridEx.TotalRowPosition
                cboEnterKey.SelectedItem = Me.GridEx.EnterKeyBehavior


                AddHandler cboTotalRowPosition.SelectedIndexChanged, AddressOf cboTotalRowPosition_SelectedIndexChanged
                AddHandler cboEnterKey.SelectedIndexChanged, AddressOf cboEnterKey_SelectedIndexChanged
                AddHandler cboScrollBars.SelectedIndexChanged, AddressOf cboScrollBars_SelectedIndexChanged
                AddHandler cboAutoSize.SelectedIndexChanged, AddressOf cboAutoSize_SelectedIndexChanged
                ' Like the others, this box is set before its handler is re-added, so loading the
                ' value leaves AllowRemoveColumns untouched.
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

    ''' <summary>
    ''' CInt turns the boxed enum item into its number, which is assigned back to the enum property;
    ''' with no selection, CInt(Nothing) gives 0.
    ''' </summary>
    Private Sub cboGridlines_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGridlines.SelectedIndexChanged
        Me.GridEx.GridLines = CInt(cboGridlines.SelectedItem)
    End Sub

    Private Sub cboGridlineStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGridlineStyle.SelectedIndexChanged
        Me.GridEx.GridLineStyle = CInt(cboGridlineStyle.SelectedItem)
    End Sub

    Private Sub chkAlternatingRows_CheckedChanged(sender As Object, e As EventArgs)
        Me.GridEx.AlternatingColors = chkAlternatingRows.Checked
    End Sub

    ''' <summary>
    ''' Each box writes an explicit True or False, which replaces any inherited setting the grid
    ''' had.
    ''' </summary>
    Private Sub UiChkShowParentHeaders_CheckedChanged(sender As Object, e As EventArgs)
        If UiChkShowParentHeaders.Checked = True Then
            Me.GridEx.ColumnHeaders = InheritableBoolean.True
        Else
            Me.GridEx.ColumnHeaders = InheritableBoolean.False
        End If
    End Sub

    Private Sub UiChkShowChildHeaders_CheckedChanged(sender As Object, e As EventArgs)
        If UiChkShowChildHeaders.Checked = True Then
            Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = InheritableBoolean.True
        Else
            Me.GridEx.RootTable.ChildTables(0).ColumnHeaders = InheritableBoolean.False
        End If
    End Sub

    Private Sub UiChkRepeatParentHeaders_CheckedChanged(sender As Object, e As EventArgs)
        If UiChkRepeatParentHeaders.Checked = True Then
            Me.GridEx.RepeatHeaders = InheritableBoolean.True
        Else
            Me.GridEx.RepeatHeaders = InheritableBoolean.False
        End If
    End Sub

    Private Sub chkAllowRemoveColumns_CheckedChanged(sender As Object, e As EventArgs)
        If chkAllowRemoveColumns.Checked = True Then
            Me.GridEx.AllowRemoveColumns = InheritableBoolean.True
        Else
            Me.GridEx.AllowRemoveColumns = InheritableBoolean.False
        End If
    End Sub

    Private Sub cboTotalRowPosition_SelectedIndexChanged(sender As Object, e As EventArgs)
        Me.GridEx.TotalRowPosition = CInt(cboTotalRowPosition.SelectedItem)
    End Sub

    Private Sub cboEnterKey_SelectedIndexChanged(sender As Object, e As EventArgs)
        Me.GridEx.EnterKeyBehavior = CInt(cboEnterKey.SelectedItem)
    End Sub


    Private Sub cboScrollBars_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        ' The scroll mode is written first, so the Select below tests the value now on the grid.
        Me.GridEx.ScrollBars = CInt(cboScrollBars.SelectedItem)
        ' Values 0 and 2 turn column auto-resize on. Values 1, 3 and 4 turn it off and widen the
        ' columns. Any other value leaves ColumnAutoResize as it was.
        Select Case Me.GridEx.ScrollBars

            Case CType(1, ScrollBars)

                SetAutoSize(False)

            Case CType(4, ScrollBars)

                SetAutoSize(False)

            Case CType(3, ScrollBars)

                SetAutoSize(False)

            Case CType(0, ScrollBars)

                SetAutoSize(True)

            Case CType(2, ScrollBars)

                SetAutoSize(True)

        End Select


    End Sub

    ''' <summary>
    ''' The comparison ignores case; any text other than the "No" option, including an empty box,
    ''' turns auto-resize on.
    ''' </summary>
    Private Sub cboAutoSize_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Dim txt As String

        txt = cboAutoSize.Text.ToString.ToUpper
        If txt = "No - horizontal scroll ON".ToUpper Then
            SetAutoSize(False)
        Else
            SetAutoSize(True)
        End If
    End Sub

    ''' <summary>
    ''' Turning auto-resize off adds 5 to the width of each visible root-table column. For example,
    ''' a visible column 120 wide becomes 125, and a second call makes it 130. Hidden columns and
    ''' child-table columns are left alone, and turning auto-resize back on does not remove the
    ''' added width.
    ''' </summary>
    Private Sub SetAutoSize(ByVal lStatus As Boolean)
        If lStatus = False Then
            Me.GridEx.ColumnAutoResize = False
            For Each col As GridEXColumn In Me.GridEx.RootTable.Columns
                If col.Visible = True Then
                    col.Width += 5
                End If
            Next
        Else
            Me.GridEx.ColumnAutoResize = True
        End If

    End Sub

    ''' <summary>
    ''' The advanced styles dialog gets this designer's grid object and is shown modally; Using
    ''' disposes it after it closes, and any failure is only logged.
    ''' </summary>
    Private Sub uiBtnAdvanced_Click(sender As System.Object, e As System.EventArgs) Handles uiBtnAdvanced.Click
        Try
            Using FormatStylesAdvanced As New Gallanex.Common.Classes.frmFormatStylesAdvanced
                FormatStylesAdvanced.Grid = Me.GridEx
                FormatStylesAdvanced.ShowDialog()
            End Using
        Catch ex As Exception
            LogError.Write(ex, "frmFormatStyles:uiBtnAdvanced_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens on the grid's current row font, and only OK applies the choice; Cancel
    ''' leaves the font as it was.
    ''' </summary>
    Private Sub btnGridBaseFont_Click(sender As System.Object, e As System.EventArgs) Handles btnGridBaseFont.Click
        Try

            Dim FontDialog1 As New System.Windows.Forms.FontDialog
            FontDialog1.Font = Me.GridEx.RowFormatStyle.Font

            Dim fontResult As DialogResult = FontDialog1.ShowDialog()
            If fontResult = DialogResult.OK Then
                Me.GridEx.RowFormatStyle.Font = FontDialog1.Font
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnGridBaseFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' This runs on SelectedColorChanged rather than on a click, so it also fires when
    ''' ReadGridProperties loads the grid's back color into the button.
    ''' </summary>
    Private Sub UiColorButton1_Click(sender As System.Object, e As System.EventArgs) Handles UiColorButton1.SelectedColorChanged
        Me.GridEx.RowFormatStyle.BackColor = UiColorButton1.SelectedColor
    End Sub

#End Region

End Class
