' Manages the color rules of a grid designer form: it fills the rule editor's combo boxes,
' switches editor controls on or off to fit the chosen condition and field type, and reacts to the
' rules grid (select, add, remove, enable). The rules live in aryColorRules, the rule being edited
' is _CurrentColorRule, and IsDirty tracks unsaved edits. Every action that changes the selection
' or the list first calls SaveColorRule on the current rule and goes ahead only when it returns
' True, then calls LoadColorRule for the new row. ColorSaveColorRuleTable copies aryColorRules
' into the first table of dsColorsRules and writes it to the preferences XML file. With Option
' Strict Off, grid DataRow objects and combo SelectedItem values convert implicitly to
' myGridEXFormatCondition and ConditionOperator, and the key of a DataRow can be read late-bound.
Option Strict Off
Imports System.ComponentModel
Imports System.Globalization
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.ReportEntry
Imports Gallanex.Common.Classes.TableEntry
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.CommonAppData
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Forms
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx.GridFonts
Imports Gallanex.Common.GridEx.GridRuleConditions
Imports Gallanex.Common.GridEx.Sorting
Imports Gallanex.Common.ImportExportData
Imports Gallanex.Common.UI.Core
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class frmDesignerMobile
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Color Rules functions"

    ''' <summary>
    ''' Writes one row per rule in aryColorRules to the color rules table, then saves the data set
    ''' with its schema to PreferencesEntity.ColorRulesFileName; with no rules it writes an empty
    ''' table.
    ''' </summary>
    Private Sub ColorSaveColorRuleTable()

        Try
            Dim tb As DataTable = dsColorsRules.Tables(0)

            ' The table is rebuilt from scratch on each save, so a rule that is gone from
            ' aryColorRules also drops out of the file.
            tb.Clear()

            If aryColorRules IsNot Nothing Then
                For Each rule As myGridEXFormatCondition In aryColorRules
                    Dim dr As DataRow

                    dr = tb.NewRow
                    dr.Item("AllowMerge") = rule.AllowMerge
                    If Not rule.Column Is Nothing Then dr.Item("Column2") = rule.Column.Key
                    ' Stores the operator as a numeric string, for example Between becomes "6" and
                    ' NotIsNull becomes "15"; an operator with no Case here leaves the column
                    ' unset.
                    Select Case rule.ConditionOperator

                        Case ConditionOperator.Equal
                            dr.Item("ConditionOperator") = "0"
                        Case ConditionOperator.NotEqual
                            dr.Item("ConditionOperator") = "1"
                        Case ConditionOperator.GreaterThan
                            dr.Item("ConditionOperator") = "2"
                        Case ConditionOperator.GreaterThanOrEqualTo
                            dr.Item("ConditionOperator") = "3"
                        Case ConditionOperator.LessThan
                            dr.Item("ConditionOperator") = "4"
                        Case ConditionOperator.LessThanOrEqualTo
                            dr.Item("ConditionOperator") = "5"
                        Case ConditionOperator.Between
                            dr.Item("ConditionOperator") = "6"
                        Case ConditionOperator.NotBetween
                            dr.Item("ConditionOperator") = "7"
                        Case ConditionOperator.Contains
                            dr.Item("ConditionOperator") = "8"
                        Case ConditionOperator.NotContains
                            dr.Item("ConditionOperator") = "9"
                        Case ConditionOperator.BeginsWith
                            dr.Item("ConditionOperator") = "10"
                        Case ConditionOperator.EndsWith
                            dr.Item("ConditionOperator") = "11"
                        Case ConditionOperator.IsEmpty
                            dr.Item("ConditionOperator") = "12"
                        Case ConditionOperator.NotIsEmpty
                            dr.Item("ConditionOperator") = "13"
                        Case ConditionOperator.IsNull
                            dr.Item("ConditionOperator") = "14"
                        Case ConditionOperator.NotIsNull
                            dr.Item("ConditionOperator") = "15"

                    End Select
                    dr.Item("isEnabled") = rule.Enabled

                    If Not rule.FilterCondition Is Nothing Then dr.Item("FilterCondition") = rule.Column.Key

                    ' Colors are stored as ARGB integers through ToArgb, so they can be rebuilt
                    ' later with Color.FromArgb.
                    dr.Item("FormatStyle_Appearance") = rule.FormatStyle.Appearance.ToString
                    dr.Item("FormatStyle_BackColor") = rule.FormatStyle.BackColor.ToArgb
                    dr.Item("FormatStyle_BackColorGradient") = rule.FormatStyle.BackColorGradient.ToArgb
                    dr.Item("FormatStyle_BackgroundGradientMode") = rule.FormatStyle.BackgroundGradientMode
                    dr.Item("FormatStyle_Blend") = rule.FormatStyle.Blend
                    dr.Item("FormatStyle_BlendGradient") = rule.FormatStyle.BlendGradient
                    ' When the style has no font, reading its Name throws and both font columns
                    ' stay unset, while the rest of the row is still saved.
                    Try
                        dr.Item("FormatStyle_Font") = rule.FormatStyle.Font.Name
                        dr.Item("FormatStyle_FontSize") = rule.FormatStyle.Font.Size
                    Catch ex As Exception

                    End Try
                    ' The Janus TriState has three values, but the table holds a plain Boolean, so
                    ' Empty (inherit) is saved as False, the same as an explicit False.
                    Select Case rule.FormatStyle.FontBold
                        Case TriState.Empty
                            dr.Item("FormatStyle_FontBold") = False
                        Case TriState.True
                            dr.Item("FormatStyle_FontBold") = True
                        Case TriState.False
                            dr.Item("FormatStyle_FontBold") = False
                    End Select
                    Select Case rule.FormatStyle.FontItalic
                        Case TriState.Empty
                            dr.Item("FormatStyle_FontItalic") = False
                        Case TriState.True
                            dr.Item("FormatStyle_FontItalic") = True
                        Case TriState.False
                            dr.Item("FormatStyle_FontItalic") = False
                    End Select
                    Select Case rule.FormatStyle.FontStrikeout
                        Case TriState.Empty
                            dr.Item("FormatStyle_FontStrikeout") = False
                        Case TriState.True
                            dr.Item("FormatStyle_FontStrikeout") = True
                        Case TriState.False
                            dr.Item("FormatStyle_FontStrikeout") = False
                    End Select
                    Select Case rule.FormatStyle.FontUnderline
                        Case TriState.Empty
                            dr.Item("FormatStyle_FontUnderline") = False
                        Case TriState.True
                            dr.Item("FormatStyle_FontUnderline") = True
                        Case TriState.False
                            dr.Item("FormatStyle_FontUnderline") = False
                    End Select

                    dr.Item("FormatStyle_ForeColor") = rule.FormatStyle.ForeColor.ToArgb
                    dr.Item("FormatStyle_Key") = rule.FormatStyle.Key
                    dr.Item("Key") = rule.Key
                    If Not rule.TargetColumn Is Nothing Then
                        If Not rule.TargetColumn.Key Is String.Empty Then dr.Item("TargetColumn") = rule.TargetColumn.Key
                    End If
                    ' CStr turns the condition values into strings, so the file does not keep
                    ' their original types.
                    dr.Item("Value1") = CStr(rule.Value1)
                    dr.Item("Value2") = CStr(rule.Value2)
                    dr.Item("FilterType") = rule.FilterType
                    dr.Item("FilterDateFrom") = rule.FilterDateFrom
                    dr.Item("FilterDateTo") = rule.FilterDateTo
                    dr.Item("FilterNumeric") = rule.FilterNumeric
                    dr.Item("FilterString") = rule.FilterString

                    tb.Rows.Add(dr)
                Next
            End If

            ' WriteSchema puts the column definitions into the file alongside the data, so the
            ' table can be read back with its column types.
            dsColorsRules.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            ' Failures are logged and the form is left dirty, as the file was not written.
            LogError.Write(ex, "SaveColrRuleTable")
            Me.IsDirty = True
        End Try


    End Sub

    ''' <summary>
    ''' Removing the handlers before adding them means that calling this method more than once still
    ''' leaves each handler attached only once.
    ''' </summary>
    Private Sub ColorAddhandlers()
        ColorRemovehandlers()
        AddHandler txtNameColor.TextChanged, AddressOf txtName_TextChanged
        AddHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        AddHandler cmbFieldsColor.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        AddHandler cmbItemBkgStyleColor.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        AddHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged

        ' The button and the label next to it share one handler, so clicking either opens the same
        ' color choice.
        AddHandler btnTextColorColor.Click, AddressOf TextColorClick
        AddHandler lblTextColorColor.Click, AddressOf TextColorClick

        AddHandler lblBkgColor1Color.Click, AddressOf BackColorClick
        AddHandler btnBkgColor1Color.Click, AddressOf BackColorClick

        AddHandler lblBkgColor2Color.Click, AddressOf BackColor2Click
        AddHandler btnBkgColor2Color.Click, AddressOf BackColor2Click
        AddHandler btnRowsFontColor.Click, AddressOf btnRowsFont_Click

        AddHandler cmbFieldsSelectColor.SelectedIndexChanged, AddressOf cmbFieldsSelect_SelectedIndexChanged

        AddHandler chkColumnsAllColor.CheckedChanged, AddressOf chkColumnsAll_CheckedChanged
        AddHandler radDateRangeColor.CheckedChanged, AddressOf radDateRange_CheckedChanged
        AddHandler radValue.CheckedChanged, AddressOf radValue_CheckedChanged
        AddHandler txtDateToColor.TextChanged, AddressOf txtDateTo_TextChanged
        AddHandler txtValue1Color.TextChanged, AddressOf txtValue1_TextChanged
        AddHandler TxtValue2Color.TextChanged, AddressOf TxtValue2_TextChanged

        AddHandler lblRowsFontColor.Click, AddressOf lblRowsFont_Click
    End Sub


    ''' <summary>
    ''' Detaches the same set of editor handlers that ColorAddhandlers attaches, so controls can be
    ''' filled from code without the change events running.
    ''' </summary>
    Private Sub ColorRemovehandlers()
        RemoveHandler txtNameColor.TextChanged, AddressOf txtName_TextChanged
        RemoveHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        RemoveHandler cmbFieldsColor.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        RemoveHandler cmbItemBkgStyleColor.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        RemoveHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged
        RemoveHandler btnTextColorColor.Click, AddressOf TextColorClick
        RemoveHandler lblTextColorColor.Click, AddressOf TextColorClick
        RemoveHandler lblBkgColor1Color.Click, AddressOf BackColorClick
        RemoveHandler btnBkgColor1Color.Click, AddressOf BackColorClick
        RemoveHandler lblBkgColor2Color.Click, AddressOf BackColor2Click
        RemoveHandler btnBkgColor2Color.Click, AddressOf BackColor2Click
        RemoveHandler btnRowsFontColor.Click, AddressOf btnRowsFont_Click
        RemoveHandler cmbFieldsSelectColor.SelectedIndexChanged, AddressOf cmbFieldsSelect_SelectedIndexChanged
        RemoveHandler chkColumnsAllColor.CheckedChanged, AddressOf chkColumnsAll_CheckedChanged
        RemoveHandler radDateRangeColor.CheckedChanged, AddressOf radDateRange_CheckedChanged
        RemoveHandler radValue.CheckedChanged, AddressOf radValue_CheckedChanged
        RemoveHandler txtDateToColor.TextChanged, AddressOf txtDateTo_TextChanged
        RemoveHandler txtValue1Color.TextChanged, AddressOf txtValue1_TextChanged
        RemoveHandler TxtValue2Color.TextChanged, AddressOf TxtValue2_TextChanged
        RemoveHandler lblRowsFontColor.Click, AddressOf lblRowsFont_Click
    End Sub

    ''' <summary>
    ''' Fills the combo with the boxed enum values themselves rather than their names, so
    ''' SelectedItem can later be converted straight back to the enum.
    ''' </summary>
    Private Sub ColorPopulateEnumCombo(ByVal combo As System.Windows.Forms.ComboBox, ByVal enumType As Type)
        Try
            combo.Items.Clear()

            Dim enumValues As Array = System.Enum.GetValues(enumType)

            For Each value As Object In enumValues
                combo.Items.Add(value)
            Next value

        Catch ex As Exception
            LogError.Write(ex, "PopulateEnumCombo")
        End Try
    End Sub

    ''' <summary>
    ''' Binds both field combos to ObjectNamed wrappers, using Value for the GridEXColumn and Name
    ''' for its friendly caption, then fills the three enum combos.
    ''' </summary>
    Private Sub ColorPopulateCombos()
        Try
            Dim columnSort As New ColumnCaptionSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)
            Dim aryFields As New ArrayList

            Dim column As GridEXColumn
            ' cmbFieldsColor lists every root table column, hidden ones included, sorted by
            ' friendly name.
            For Each column In Me.GridEx.RootTable.Columns
                aryFields.Add(New ObjectNamed(column, GetColumnFriendlyName(column, "Prefix", ACTTableName.TABLE_OPPORTUNITY.ToString)))
            Next
            Dim invar As CompareInfo = Globalization.CultureInfo.InvariantCulture.CompareInfo()
            Dim comparer As New ColumnNameSort(invar, CompareOptions.StringSort)

            aryFields.Sort(comparer)

            cmbFieldsColor.DataSource = aryFields
            cmbFieldsColor.ValueMember = "Value"
            cmbFieldsColor.DisplayMember = "Name"

            Dim aryFieldsSelect As New ArrayList

            ' cmbFieldsSelectColor lists only visible columns, in their on-screen order, and is
            ' left unsorted.
            For iIndex As Integer = 0 To Me.GridEx.RootTable.Columns.Count - 1
                column = Me.GridEx.RootTable.Columns.GetColumnInPosition(iIndex)
                If column.Visible Then
                    aryFieldsSelect.Add(New ObjectNamed(column, GetColumnFriendlyName(column, "Prefix", ACTTableName.TABLE_OPPORTUNITY.ToString)))
                End If
            Next

            cmbFieldsSelectColor.DataSource = aryFieldsSelect
            cmbFieldsSelectColor.ValueMember = "Value"
            cmbFieldsSelectColor.DisplayMember = "Name"

            ' Each enum combo has its own Try, so one failing combo is logged and the others are
            ' still filled.
            Try
                ' ConditionOperator.Equal.GetType() is the ConditionOperator enum type, so every
                ' operator is listed.
                ColorPopulateEnumCombo(cmbCondition, ConditionOperator.Equal.GetType())
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbCondition")
            End Try

            Try
                ColorPopulateEnumCombo(cmbItemBkgStyleColor, GetType(Janus.Windows.GridEX.BackgroundGradientMode))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbItemBkgStyle")
            End Try

            Try
                ColorPopulateEnumCombo(cmbAppearence, GetType(Janus.Windows.GridEX.Appearance))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbAppearence")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "frmRules2:PopulateCombos")
        End Try

    End Sub

    Private Function GetConditionValues() As Boolean

        Try


            GetConditionValues = True
        Catch ex As Exception
            LogError.Write(ex, "GetConditionValues")
        End Try

    End Function


    ''' <summary>
    ''' Shows a color as a swatch: the fore color is set equal to the back color so that any label
    ''' text blends in, and an empty color shows as white with gray text.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As System.Windows.Forms.Label, ByVal labelColor As Color)
        Try
            If labelColor.IsEmpty Then
                label.BackColor = Color.White
                label.ForeColor = Color.Gray
            Else
                ' A color built from ARGB value 0 reports its Name as "0"; it is shown as opaque
                ' black instead of as a fully transparent color.
                If labelColor.Name = "0" Then
                    labelColor = Color.Black
                End If

                label.BackColor = labelColor
                label.ForeColor = labelColor
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetColorToLabel")
        End Try
    End Sub

    ''' <summary>
    ''' Condition 1 enables the date inputs and 2 enables the first value box; 3 and any other
    ''' number leave both disabled, while the two radio buttons are enabled in every case.
    ''' </summary>
    Private Sub SetRuleConditionOptions(ByVal Condition As Integer)
        Try

            Dim enableDate As Boolean = False
            Dim enableValue As Boolean = False
            Dim enableUser As Boolean = False

            Select Case Condition

                Case 1      '-------------Date----------------------- 
                    enableDate = True

                Case 2      '-------------Value----------------------- 
                    enableValue = True

                Case 3      '-------------User------------------------

                    enableUser = True

            End Select

            lblFuture.Enabled = enableDate
            txtDateToColor.Enabled = enableDate

            txtValue1Color.Enabled = enableValue

            radDateRangeColor.Enabled = True
            radValue.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "SetRuleConditionOptions")
        End Try
    End Sub

    ''' <summary>
    ''' "BOOLEAN" swaps in the boolean condition combo and disables the radio buttons and every
    ''' value and date input; any other field type, Nothing included, restores the general condition
    ''' combo and enables them.
    ''' </summary>
    Private Sub EnableConditions(ByVal FieldType As String)

        Select Case FieldType

            Case "BOOLEAN"
                cmbConditionBooleanColor.Visible = True
                cmbConditionBooleanColor.Enabled = True

                cmbCondition.Visible = False

                cmbCondition.Visible = False

                radDateRangeColor.Enabled = False
                radValue.Enabled = False

                txtValue1Color.Enabled = False
                TxtValue2Color.Enabled = False

                txtDateToColor.Enabled = False
                lblFuture.Enabled = False

            Case Else
                cmbConditionBooleanColor.Visible = False
                cmbConditionBooleanColor.Enabled = False

                cmbCondition.Visible = True
                cmbCondition.Enabled = True

                radDateRangeColor.Enabled = True
                radValue.Enabled = True

                txtValue1Color.Enabled = True
                TxtValue2Color.Enabled = True

                txtDateToColor.Enabled = True
                lblFuture.Enabled = True
        End Select

    End Sub


    ''' <summary>
    ''' Sets each record row's check box from the Enabled flag of the rule bound to that row, so the
    ''' grid shows which rules are switched on.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Conditions.LoadingRow

        Try

            If e.Row.RowType = RowType.Record Then
                Dim rule As myGridEXFormatCondition = e.Row.DataRow
                e.Row.IsChecked = rule.Enabled
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the row's check state back into the rule's Enabled flag before the grid commits the
    ''' record, the opposite direction of LoadingRow.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As CancelEventArgs) Handles GridEX_Conditions.UpdatingRecord
        Try

            Dim row As GridEXRow = GridEX_Conditions.GetRow
            Dim rule As myGridEXFormatCondition = row.DataRow
            rule.Enabled = row.IsChecked

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause, so it runs only if it is wired up in code. If the current rule fails to
    ''' save, the editor keeps showing the old rule and the new row is not loaded.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If SaveColorRule(_CurrentColorRule) Then
                If GridEX_Conditions.GetRow IsNot Nothing Then
                    LoadColorRule(GridEX_Conditions.GetRow.DataRow)
                End If
            End If

            ' Remove and Duplicate are only enabled while the grid has a current row.
            If GridEX_Conditions.GetRow IsNot Nothing Then
                uiBtnRemoveColor.Enabled = True
                uiBtnDuplicateColor.Enabled = True
            Else
                uiBtnRemoveColor.Enabled = False
                uiBtnDuplicateColor.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Draws each rule row in its own format style, giving a preview of how matching rows will
    ''' look.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Conditions.FormattingRow
        Try

            If e.Row.RowType = RowType.Record Then
                Dim formatConditions As myGridEXFormatCondition = e.Row.DataRow
                e.Row.RowStyle = New GridEXFormatStyle(formatConditions.FormatStyle)
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Only the selector (check box) column matters here; ticking it applies to _CurrentColorRule,
    ''' which is taken to be the rule on the current row, and marks the form dirty.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Conditions.CellValueChanged
        If e.Column.ActAsSelector Then
            Me._CurrentColorRule.Enabled = GridEX_Conditions.GetRow.IsChecked
            Me.IsDirty = True
        End If
    End Sub

    ''' <summary>
    ''' No Handles clause. After a successful save it reloads the current row so the editor reflects
    ''' the rule as stored.
    ''' </summary>
    Private Sub uiBtnSaveColor_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try


            If SaveColorRule(_CurrentColorRule) Then
                If GridEX_Conditions.GetRow() IsNot Nothing Then
                    LoadColorRule(GridEX_Conditions.GetRow.DataRow)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnSaveColor_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current rule first, asks the user to confirm using the rule's key, deletes the
    ''' row, and rewrites the rules file at once.
    ''' </summary>
    Private Sub uiBtnRemoveColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemoveColor.Click

        Try
            If SaveColorRule(_CurrentColorRule) Then

                If GridEX_Conditions.GetRow IsNot Nothing Then
                    Dim messeg As String = "Remove the color rule named: '" + GridEX_Conditions.GetRow.DataRow.key + "' ?"

                    ' Button2 (No) is the default, so pressing Enter does not delete.
                    If MessageBox.Show(messeg, "I-Opportunity ", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                        ' Deleting is switched on only for this call and then switched off again,
                        ' so users cannot remove rows straight from the grid.
                        GridEX_Conditions.AllowDelete = InheritableBoolean.True
                        GridEX_Conditions.Delete()
                        GridEX_Conditions.AllowDelete = InheritableBoolean.False
                        ' Cleared before the file is written; ColorSaveColorRuleTable sets IsDirty
                        ' back to True if the write fails.
                        Me.IsDirty = False

                        ColorSaveColorRuleTable()

                    End If
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the advanced style controls (appearance, gradient, second back color, font, text
    ''' color) and hides its own button; nothing here hides them again.
    ''' </summary>
    Private Sub uiBtnMoreOptionsColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoreOptionsColor.Click
        uiBtnMoreOptionsColor.Visible = False

        LabelStyle.Visible = True
        cmbAppearence.Visible = True
        LabelGradient.Visible = True
        cmbItemBkgStyleColor.Visible = True

        lblBkgColor2Color.Visible = True
        btnBkgColor2Color.Visible = True

        btnRowsFontColor.Visible = True
        lblRowsFontColor.Visible = True

        lblTextColorColor.Visible = True
        btnTextColorColor.Visible = True
    End Sub

    ''' <summary>
    ''' Restores the white background as soon as the first value is edited.
    ''' </summary>
    Private Sub txtValue1Color_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue1Color.TextChanged
        txtValue1Color.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Adds a rule named "Untitled" on the grid's second column (index 1), so the grid must have at
    ''' least two root columns, and then selects it for editing.
    ''' </summary>
    Private Sub uiBtnAddColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAddColor.Click

        Try

            If Me.SaveColorRule(_CurrentColorRule) = True Then

                Dim rules As New myGridEXFormatCondition(Color.Black)
                rules.Column = Me.GridEx.RootTable.Columns(1)
                rules.Key = "Untitled"

                aryColorRules.Add(rules)
                ' Refetch lets the conditions grid pick up the item just added to aryColorRules.
                GridEX_Conditions.Refetch()

                ' The new rule is the last record: with three rules already there, RecordCount
                ' becomes 4 and row 3 is selected.
                GridEX_Conditions.Row = GridEX_Conditions.RecordCount - 1

                GridEX_Conditions.Focus()
                ' Moving focus to the name box lets the user replace "Untitled" straight away.
                txtNameColor.Focus()
                Me.IsDirty = True

            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnAddColor_Click")
        End Try
    End Sub

    ''' <summary>
    ''' For Between and NotBetween the second value box is shown and the first is narrowed to 84 so
    ''' both fit; any other operator hides the second box, widens the first to 208 and clears
    ''' twoValues.
    ''' </summary>
    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not cmbCondition.SelectedItem Is Nothing Then

                Dim condition As ConditionOperator = cmbCondition.SelectedItem

                Select Case condition

                    Case ConditionOperator.Between, ConditionOperator.NotBetween       '--Range
                        TxtValue2Color.Visible = True
                        txtValue1Color.Width = 84
                        twoValues = True
                    Case Else
                        TxtValue2Color.Visible = False
                        txtValue1Color.Width = 208
                        twoValues = False
                End Select

            End If

            ' The form is marked dirty even when no item is selected.
            Me.IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbCondition_SelectedIndexChanged")
        End Try
    End Sub

#End Region


End Class
