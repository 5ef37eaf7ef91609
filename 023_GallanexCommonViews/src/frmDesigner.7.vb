' Manages the colour rules (grid format conditions) edited on the designer form. The rules live in
' aryColorRules and are shown in GridEX_Conditions; _CurrentColorRule is the one loaded in the
' editor panels. Selecting, saving, adding or removing a rule first calls SaveColorRule on the
' current rule and only goes on when it succeeds, then LoadColorRule fills the editor from the new
' row. ColorPopulateCombos fills the field and enum combos, and ColorAddhandlers and
' ColorRemovehandlers attach and detach the editor's change events as matching lists.
' ColorSaveColorRuleTable flattens the list into the first table of dsColorsRules and writes it to
' the colour rules file as XML.
#Region " Imports "

Imports System.Globalization
Imports System.ComponentModel

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX.EditControls


Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.Collections
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.DataViews.UserColumns
Imports Gallanex.Common.GridEx.Sorting
Imports Gallanex.Common.GridEx.GridExFunctions

#End Region


Partial Public Class frmDesigner
    Inherits FormGallanex

#Region " Color Rule "

    ''' <summary>
    ''' Rebuilds the whole rule table from aryColorRules and writes it to the colour rules file. The
    ''' table is cleared first, so the file always holds exactly the rules now in the list. When the
    ''' list is Nothing or empty, a file with no rows is written. Errors are logged and not raised;
    ''' a failed save marks the form dirty again so the changes are not lost.
    ''' </summary>
    Private Sub ColorSaveColorRuleTable()
        'This save the colorrule into a dataset table

        Dim dtColor As DataTable
        Dim drNew As DataRow
        Dim fc As myGridEXFormatCondition

        Try
            'Get the existing data table and clear it out.
            dtColor = dsColorsRules.Tables(0)
            dtColor.Clear()

            If aryColorRules IsNot Nothing Then

                ' Each rule in the list becomes one new row, in list order.
                For Each fc In aryColorRules 'fill up the table.
                    drNew = dtColor.NewRow
                    drNew("AllowMerge") = fc.AllowMerge

                    'removing error if fc.Column not resloved
                    If Not fc.Column Is Nothing Then
                        ' When the rule's column is not resolved, Column2 is left unset in the row
                        ' instead of throwing on fc.Column.Key.
                        drNew("Column2") = fc.Column.Key
                    End If


                    '============================================
                    Select Case fc.ConditionOperator
                        ' The operator is stored as a text code from 0 to 15 in the order listed
                        ' here, so NotContains is written as "11". An operator not listed leaves
                        ' the column unset, and any reader of the file needs this same table.
                        Case ConditionOperator.Equal
                            drNew("ConditionOperator") = "0"
                        Case ConditionOperator.NotEqual
                            drNew("ConditionOperator") = "1"
                        Case ConditionOperator.GreaterThan
                            drNew("ConditionOperator") = "2"
                        Case ConditionOperator.GreaterThanOrEqualTo
                            drNew("ConditionOperator") = "3"
                        Case ConditionOperator.LessThan
                            drNew("ConditionOperator") = "4"
                        Case ConditionOperator.LessThanOrEqualTo
                            drNew("ConditionOperator") = "5"
                        Case ConditionOperator.Contains
                            drNew("ConditionOperator") = "6"
                        Case ConditionOperator.Like
                            drNew("ConditionOperator") = "7"
                        Case ConditionOperator.Between
                            drNew("ConditionOperator") = "8"
                        Case ConditionOperator.BeginsWith
                            drNew("ConditionOperator") = "9"
                        Case ConditionOperator.EndsWith
                            drNew("ConditionOperator") = "10"
                        Case ConditionOperator.NotContains
                            drNew("ConditionOperator") = "11"
                        Case ConditionOperator.NotLike
                            drNew("ConditionOperator") = "12"
                        Case ConditionOperator.NotBetween
                            drNew("ConditionOperator") = "13"
                        Case ConditionOperator.NotBeginsWith
                            drNew("ConditionOperator") = "14"
                        Case ConditionOperator.NotEndsWith
                            drNew("ConditionOperator") = "15"
                    End Select
                    '===========================================

                    drNew("isEnabled") = fc.Enabled


                    If Not fc.FilterCondition Is Nothing Then
                        drNew("FilterCondition") = fc.Column.Key
                    End If


                    ' Colours are stored as ARGB integers so they can be rebuilt exactly with
                    ' Color.FromArgb; Color.Black, for example, is written as -16777216.
                    drNew("FormatStyle_Appearance") = fc.FormatStyle.Appearance.ToString()
                    drNew("FormatStyle_BackColor") = fc.FormatStyle.BackColor.ToArgb()
                    drNew("FormatStyle_BackColorGradient") = fc.FormatStyle.BackColorGradient.ToArgb()
                    drNew("FormatStyle_BackgroundGradientMode") = fc.FormatStyle.BackgroundGradientMode
                    drNew("FormatStyle_Blend") = fc.FormatStyle.Blend
                    drNew("FormatStyle_BlendGradient") = fc.FormatStyle.BlendGradient

                    ' Reading the font has its own Try, so a font that cannot be read only leaves
                    ' the name and size columns unset and the rest of the row is still saved.
                    Try
                        drNew("FormatStyle_Font") = fc.FormatStyle.Font.Name
                        drNew("FormatStyle_FontSize") = fc.FormatStyle.Font.Size
                    Catch ex As Exception

                    End Try


                    '=============================
                    Select Case fc.FormatStyle.FontBold
                        ' TriState.Empty is written the same as False, so the file cannot tell an
                        ' unset bold from an explicit "not bold". The italic, strikeout and
                        ' underline blocks below follow the same rule.
                        Case Janus.Windows.GridEX.TriState.False
                            drNew("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.True
                            drNew("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            drNew("FormatStyle_FontBold") = False
                    End Select
                    '=============================
                    '=============================

                    Select Case fc.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.False
                            drNew("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.True
                            drNew("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            drNew("FormatStyle_FontItalic") = False
                    End Select
                    '=============================

                    Select Case fc.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.False
                            drNew("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.True
                            drNew("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            drNew("FormatStyle_FontStrikeout") = False
                    End Select

                    '=============================

                    Select Case fc.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.False
                            drNew("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.True
                            drNew("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            drNew("FormatStyle_FontUnderline") = False
                    End Select
                    '=============================


                    drNew("FormatStyle_ForeColor") = fc.FormatStyle.ForeColor.ToArgb()

                    drNew("FormatStyle_Key") = fc.FormatStyle.Key

                    drNew("Key") = fc.Key

                    ' The target column is written only when the rule has one; otherwise the
                    ' column stays unset.
                    If Not fc.TargetColumn Is Nothing Then
                        If Not fc.TargetColumn.Key Is String.Empty Then
                            drNew("TargetColumn") = fc.TargetColumn.Key
                        End If
                    End If

                    ' Both values are stored as text whatever their type, so a numeric 5 is saved
                    ' as "5".
                    drNew("Value1") = CStr(fc.Value1)
                    drNew("Value2") = CStr(fc.Value2)

                    ' The filter settings are copied field for field with no conversion.
                    drNew("FilterType") = fc.FilterType
                    drNew("FilterDateFrom") = fc.FilterDateFrom
                    drNew("FilterDateTo") = fc.FilterDateTo
                    drNew("FilterNumeric") = fc.FilterNumeric
                    drNew("FilterString") = fc.FilterString

                    ' The row is added only after every field is set, so a rule that throws part
                    ' way through aborts the whole save and reaches the outer Catch.
                    dtColor.Rows.Add(drNew)
                Next

            End If

            ' WriteSchema stores the column definitions with the data, so reading the file back
            ' restores the column types. The file is written even when no rows were added.
            dsColorsRules.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            LogError.Write(ex, "SaveColrRuleTable")
            ' A failed write leaves the form flagged as having unsaved changes.
            Me.IsDirty = True
        End Try

    End Sub
    ''' <summary>
    ''' Removes every handler first, so calling this twice does not attach a handler twice, which
    ''' would make it run twice per event. This list and ColorRemovehandlers must stay in step, or a
    ''' handler added here is never detached.
    ''' </summary>
    Private Sub ColorAddhandlers()
        ColorRemovehandlers()
        AddHandler txtNameColor.TextChanged, AddressOf txtName_TextChanged
        AddHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        AddHandler cmbFieldsColor.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        AddHandler cmbItemBkgStyleColor.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        AddHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged
        ' Each colour swatch label and its button share one handler, so clicking either one has
        ' the same effect.
        AddHandler btnTextColorColor.Click, AddressOf TextColorClick
        AddHandler lblTextColorColor.Click, AddressOf TextColorClick
        AddHandler lblBkgColor1Color.Click, AddressOf BackColorClick
        AddHandler btnBkgColor1Color.Click, AddressOf BackColorClick
        AddHandler lblBkgColor2Color.Click, AddressOf BackColor2Click
        AddHandler btnBkgColor2Color.Click, AddressOf BackColor2Click
        AddHandler btnRowsFontColor.Click, AddressOf btnRowsFont_Click '8
        AddHandler cmbFieldsSelectColor.SelectedIndexChanged, AddressOf cmbFieldsSelect_SelectedIndexChanged '3
        AddHandler chkColumnsAllColor.CheckedChanged, AddressOf chkColumnsAll_CheckedChanged 'don't know but set it up anyway.
        AddHandler radDateRangeColor.CheckedChanged, AddressOf radDateRange_CheckedChanged '10
        AddHandler radValue.CheckedChanged, AddressOf radValue_CheckedChanged '12
        AddHandler txtDateToColor.TextChanged, AddressOf txtDateTo_TextChanged 'only set to the text boxes so they they can set
        AddHandler txtValue1Color.TextChanged, AddressOf txtValue1_TextChanged 'the form dirty flag
        AddHandler TxtValue2Color.TextChanged, AddressOf TxtValue2_TextChanged
        AddHandler lblRowsFontColor.Click, AddressOf lblRowsFont_Click '9
    End Sub
    ''' <summary>
    ''' RemoveHandler for a delegate that is not attached does nothing, so this can run before
    ''' ColorAddhandlers has ever been called.
    ''' </summary>
    Private Sub ColorRemovehandlers()
        'remove the cmbFields_SelectedIndexChange event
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
        RemoveHandler btnRowsFontColor.Click, AddressOf btnRowsFont_Click '8
        RemoveHandler cmbFieldsSelectColor.SelectedIndexChanged, AddressOf cmbFieldsSelect_SelectedIndexChanged '3
        RemoveHandler chkColumnsAllColor.CheckedChanged, AddressOf chkColumnsAll_CheckedChanged 'don't know but removing it anyway.
        RemoveHandler radDateRangeColor.CheckedChanged, AddressOf radDateRange_CheckedChanged '10
        RemoveHandler radValue.CheckedChanged, AddressOf radValue_CheckedChanged '12
        RemoveHandler txtDateToColor.TextChanged, AddressOf txtDateTo_TextChanged
        RemoveHandler txtValue1Color.TextChanged, AddressOf txtValue1_TextChanged
        RemoveHandler TxtValue2Color.TextChanged, AddressOf TxtValue2_TextChanged
        RemoveHandler lblRowsFontColor.Click, AddressOf lblRowsFont_Click '9

    End Sub
    ''' <summary>
    ''' Fills a combo with every value of an enum type. The items are the boxed enum values
    ''' themselves, so SelectedItem can be cast straight back to the enum while the list shows the
    ''' member names. The combo is cleared first, so repeated calls do not pile up entries.
    ''' </summary>
    Private Sub ColorPopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As Type)
        'Here we add other color items 
        '----------------------------------------------------------
        Dim ary As Array
        Dim Item As Object

        Try
            'Get all values of the enum that was passed in.  if a type of Color was
            'passed in the following will contain an array of known colored values.
            combo.Items.Clear()

            ' GetValues throws for a type that is not an enum; that is caught below and logged,
            ' and the combo is left empty.
            ary = System.Enum.GetValues(enumType)

            'Populate the combo with the enum array.
            For Each Item In ary
                combo.Items.Add(Item)
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateEnumCombo")
        End Try

    End Sub
    ''' <summary>
    ''' Builds two column lists from the grid's root table. cmbFieldsColor holds every column,
    ''' sorted by name. cmbFieldsSelectColor holds only the visible columns, in the order they are
    ''' shown on screen. Each entry is an ObjectNamed that pairs the column object with its friendly
    ''' name, and the combos bind to its Value and Name. The three enum combos are then filled for
    ''' condition, gradient mode and appearance.
    ''' </summary>
    Private Sub ColorPopulateCombos()
        'Populate the combos so they can be selected.
        Dim colDesign As GridEXColumn           'The Design's Fields/Columns
        Dim sort As ColumnCaptionSort     'Sorting for the fields 
        Dim listFields As ArrayList
        Dim collator As System.Globalization.CompareInfo
        Dim sortCol As ColumnNameSort
        Dim listGridViewField As ArrayList
        Dim index As Integer

        Try
            ' Common sort used by all the combos.
            sort = New ColumnCaptionSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)

            '1. populate the cmbFields
            '----------------------------------------------------------
            'listFields is used to hold all the fields.
            listFields = New ArrayList()

            'The design tab contains all the fields from each table.
            For Each colDesign In Me.GridEx.RootTable.Columns
                ' Hidden columns are included here, so a rule can target a field that is not on
                ' screen.
                listFields.Add(New ObjectNamed(colDesign, GetColumnFriendlyName(colDesign, "Prefix", ACTTableName.Opportunity.ToString())))
            Next

            'sort the fields before using them.
            collator = CultureInfo.InvariantCulture.CompareInfo
            sortCol = New ColumnNameSort(collator, CompareOptions.StringSort)
            ' Sorting with the invariant culture gives the same order on every machine, whatever
            ' the user's locale.
            listFields.Sort(sortCol)


            'Populate the Simple Tab's cmbFields 
            cmbFieldsColor.DataSource = listFields
            ' ValueMember "Value" makes SelectedValue return the GridEXColumn itself, not its
            ' name.
            cmbFieldsColor.ValueMember = "Value"
            cmbFieldsColor.DisplayMember = "Name"


            ' Now the Simple tabs's Columns List Box 
            '----------------------------------------------------------
            listGridViewField = New ArrayList()

            ' Loops by display position, not by collection index, so the list follows the
            ' on-screen order. With columns at positions 0, 1 and 2 where 1 is hidden, the list
            ' holds the columns at 0 and 2 in that order.
            For index = 0 To Me.GridEx.RootTable.Columns.Count - 1

                colDesign = Me.GridEx.RootTable.Columns.GetColumnInPosition(index)

                If colDesign.Visible Then
                    listGridViewField.Add(New ObjectNamed(colDesign, GetColumnFriendlyName(colDesign, "Prefix", ACTTableName.Opportunity.ToString())))
                End If

            Next index

            cmbFieldsSelectColor.DataSource = listGridViewField
            cmbFieldsSelectColor.ValueMember = "Value"
            cmbFieldsSelectColor.DisplayMember = "Name"

            ' Each enum combo is filled in its own Try, so a failure in one still lets the others
            ' fill.
            Try
                ColorPopulateEnumCombo(cmbCondition, GetType(ConditionOperator))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbCondition")
            End Try

            Try
                ColorPopulateEnumCombo(cmbItemBkgStyleColor, GetType(BackgroundGradientMode))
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


            Return True

        Catch ex As Exception
            LogError.Write(ex, "GetConditionValues")
        End Try

    End Function
    ''' <summary>
    ''' Uses a label as a colour swatch: back and fore colour are set the same, so the label shows a
    ''' solid block. An empty colour shows white with gray text to mean "no colour".
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)

        Try

            If color.IsEmpty Then

                label.BackColor = Color.White
                label.ForeColor = Color.Gray

            Else

                'The zero is the value if the color is empty so, we get check
                'to make sure that a black is setup with the proper name.
                If color.Name = "0" Then
                    color = Color.Black
                End If

                label.BackColor = color
                label.ForeColor = color

            End If

        Catch ex As Exception
            LogError.Write(ex, "SetColorToLabel")
        End Try

    End Sub
    ''' <summary>
    ''' Condition selects which inputs are enabled: 1 enables the date input, 2 enables Value1 and 3
    ''' sets only the Value2 flag. Any of these three also enables the condition panel; any other
    ''' number leaves every flag False and does not touch the panel. With Condition 2, only
    ''' txtValue1Color ends up enabled, while the date box and lblFuture are disabled. Both radio
    ''' buttons are enabled in every case.
    ''' </summary>
    Private Sub SetRuleConditionOptions(ByVal Condition As Integer)
        'Handles the setup the of the condition options on the tabs

        Dim Date_Controls As Boolean = False
        Dim Value1_Controls As Boolean = False
        Dim Value2_Controls As Boolean = False

        Try
            Select Case Condition
                Case 1
                    Date_Controls = True
                    pnlColorCondition.Enabled = True
                Case 2
                    Value1_Controls = True
                    pnlColorCondition.Enabled = True
                Case 3
                    Value2_Controls = True
                    pnlColorCondition.Enabled = True
            End Select





            'This block adds safety between  toggling the condition useage.
            'The advanced is disabled so the radios would work, but they 
            'need to be set to false in order to trigger the code with the 
            'advanced too.
            lblFuture.Enabled = Date_Controls
            txtDateToColor.Enabled = Date_Controls
            txtValue1Color.Enabled = Value1_Controls
            radDateRangeColor.Enabled = True
            radValue.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "SetRuleConditionOptions")
        End Try

    End Sub
    ''' <summary>
    ''' Switches the editor between the boolean condition combo and the general one. The match is
    ''' exact and case sensitive, so only "BOOLEAN" takes the boolean branch; "boolean" or any other
    ''' text uses the general combo with all value and date inputs enabled. In the boolean branch
    ''' every value, date and radio input is disabled, because a boolean rule needs no value.
    ''' </summary>
    Private Sub EnableConditions(ByVal FieldType As String)
        'This handles the correct conditions when selecting a new field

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
    ''' Sets each record row's check box from its rule's Enabled flag, so the grid shows the stored
    ''' state when rows load. The row's DataRow is expected to be a myGridEXFormatCondition;
    ''' anything else fails in the conversion and is logged.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Conditions.LoadingRow

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim myFC As myGridEXFormatCondition
                myFC = e.Row.DataRow
                e.Row.IsChecked = myFC.Enabled
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try

    End Sub
    ''' <summary>
    ''' Counterpart of the LoadingRow handler: writes the current row's check box back into that
    ''' row's rule. It reads the grid's current row, not the event arguments.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(sender As Object, e As CancelEventArgs) Handles GridEX_Conditions.UpdatingRecord

        Try
            Dim row As GridEXRow
            Dim myFC As myGridEXFormatCondition

            row = GridEX_Conditions.GetRow()

            myFC = row.DataRow
            myFC.Enabled = row.IsChecked
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try

    End Sub
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Depending on the action it could save the color rule, load the color rule
        'Builds the controls with the right data.

        Try

            ' The three editor panels are usable only while a rule is selected.
            If GridEX_Conditions.SelectedItems.Count = 0 Then
                pnlColorandFont.Enabled = False
                pnlColorCondition.Enabled = False
                pnlColorRuleName.Enabled = False
            Else
                pnlColorandFont.Enabled = True
                pnlColorCondition.Enabled = True
                pnlColorRuleName.Enabled = True
            End If

            ' The rule being left is saved first. Only when that succeeds is the newly selected
            ' row loaded into the editor; when it fails, the editor keeps the old rule's values.
            If SaveColorRule(_CurrentColorRule) Then
                If Not GridEX_Conditions.GetRow Is Nothing Then
                    LoadColorRule(DirectCast(GridEX_Conditions.GetRow.DataRow, myGridEXFormatCondition))
                End If
            End If

            ' Remove and Duplicate follow whether the grid has a current row.
            If Not Me.GridEX_Conditions.GetRow Is Nothing Then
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
    ''' Gives each record row a style built from its own rule's format style, so the list previews
    ''' how each rule will look.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Conditions.FormattingRow
        'Set the colors for the rows In the grid of the condition Tab Control

        Dim fc As myGridEXFormatCondition

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

                fc = e.Row.DataRow

                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle _
                (CType(fc.FormatStyle, Janus.Windows.GridEX.GridEXFormatStyle))

            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try

    End Sub
    ''' <summary>
    ''' Reacts only to the selector (check box) column. It sets Enabled on _CurrentColorRule from
    ''' the current row's check state and marks the form dirty, so it relies on the current row
    ''' being the rule loaded in the editor.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Conditions.CellValueChanged
        'Allows changing the check status of a column by clicking the checkbox or pressing space bar

        If e.Column.ActAsSelector Then
            CType(_CurrentColorRule, Janus.Windows.GridEX.GridEXFormatCondition).Enabled = GridEX_Conditions.GetRow.IsChecked
            IsDirty = True
        End If

    End Sub
    ''' <summary>
    ''' Saves the current rule, then reloads the same row, so the editor shows the values as they
    ''' were stored.
    ''' </summary>
    Private Sub uiBtnSaveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Save the color rule and reload the same one

        Try
            If SaveColorRule(_CurrentColorRule) Then
                If Not GridEX_Conditions.GetRow Is Nothing Then
                    LoadColorRule(DirectCast(GridEX_Conditions.GetRow.DataRow, myGridEXFormatCondition))
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnSaveColor_Click")
        End Try


    End Sub
    ''' <summary>
    ''' Pending edits are saved first; when SaveColorRule fails, nothing is removed. The
    ''' confirmation defaults to No. Deletion is turned on only for the Delete call and turned off
    ''' again, so users cannot delete rows from the grid directly. The file is then rewritten at
    ''' once, so the removal is stored without a separate save.
    ''' </summary>
    Private Sub uiBtnRemoveColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveColor.Click

        Try

            If SaveColorRule(_CurrentColorRule) Then

                If Not GridEX_Conditions.GetRow Is Nothing Then

                    Dim msg As String = "Remove the color rule named: '" + _
                    GridEX_Conditions.GetRow.DataRow.key + "' ?"

                    If System.Windows.Forms.MessageBox.Show _
                        (msg, "I-Opportunity ", System.Windows.Forms.MessageBoxButtons.YesNo, _
                         System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        GridEX_Conditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                        GridEX_Conditions.Delete()
                        GridEX_Conditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                        ' The dirty flag is cleared before the file is written; if that write
                        ' fails, ColorSaveColorRuleTable sets it back to True.
                        Me.IsDirty = False

                        Me.ColorSaveColorRuleTable()

                    End If


                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Shows the advanced style controls (appearance, gradient, second background colour, font and
    ''' text colour) and hides the button that revealed them.
    ''' </summary>
    Private Sub uiBtnMoreOptionsColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoreOptionsColor.Click
        'Moves things around on the screen.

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
    ''' Restores the white background of the Value1 box whenever its text changes.
    ''' </summary>
    Private Sub txtValue1Color_TextChanged(sender As Object, e As EventArgs) Handles txtValue1Color.TextChanged
        txtValue1Color.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Adds a new rule with a black colour, named "Untitled", and selects it. The rule being edited
    ''' is saved first, and nothing is added when that save fails. The name is not checked, so
    ''' adding twice gives two rules both keyed "Untitled".
    ''' </summary>
    Private Sub uiBtnAddColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddColor.Click
        'Creates a new GridEXFormatCondition with an untitled name and selects it.

        Try
            Me.pnlColorandFont.Enabled = True
            Me.pnlColorCondition.Enabled = True
            Me.pnlColorRuleName.Enabled = True

            'The save will verify that a dirty color rule
            'is now valid after doing the following code.
            If SaveColorRule(_CurrentColorRule) Then

                'Create the new color rule.
                Dim fc As myGridEXFormatCondition

                fc = New myGridEXFormatCondition(Color.Black)

                'Set these so that the color rule can be created properly.
                '--------------------------------------------------------
                fc.Column = Me.GridEx.RootTable.Columns(1)
                fc.Key = "Untitled"

                'Add it to the array.
                aryColorRules.Add(fc)

                'refetch to populate grid's color rules.
                GridEX_Conditions.Refetch()

                'Now select the new color then set focus to the name test.
                '---------------------------------------------------------
                GridEX_Conditions.Row = GridEX_Conditions.RecordCount - 1
                GridEX_Conditions.Focus()
                txtNameColor.Focus()

                ' The new rule exists only in memory until the table is saved, so the form is
                ' marked dirty.
                IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAddColor_Click")
        End Try
    End Sub

#End Region 'Color Rule

End Class
