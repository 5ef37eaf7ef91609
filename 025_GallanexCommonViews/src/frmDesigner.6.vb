' Edits the grid's colour rules, stores them in an XML file and switches the saved column sets.
' ColorPopulateCombos fills the editor combos with GridEXColumn objects and enum values, and
' LoadColorRule later selects items by those same objects, so the combos must be filled before a
' rule is loaded. LoadColorRule detaches the control handlers while it fills the editor and
' reattaches them through ColorAddhandlers. SaveColorRule runs only while IsDirty is True: it
' copies the editor back into the rule and checks each value against the column's type, then
' ColorSaveColorRuleTable rebuilds the whole rules table from aryColorRules and writes it out.
' Choosing a column set saves the selected fields, loads that layout file into the grid and
' records the choice in preferences for the current view.
Option Strict Off
Option Explicit On

Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.DateOption
Imports Gallanex.Common.Classes.Preferences
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.ACTData.DataServices
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.Sorting
Imports Gallanex.Common.Managers
Imports Gallanex.Common.Views.Reports

Imports System.Globalization
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX

Partial Public Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
#Region "Part 2 of 3 - Conditional Formatting"
    'FORMAT CONDITION METHODS----------------------------------------------------------------------------------------------
    Private Function SaveColorRule(ByVal cColor As myGridEXFormatCondition) As Boolean

        Try
            ' Returns True without touching the rule when there is no rule or nothing has changed.
            ' Only a dirty form copies the editor back into cColor and writes the file.
            If cColor Is Nothing OrElse Not IsDirty Then Return True

            With cColor
                .Key = txtNameColor.Text
                ' SelectedValue is the GridEXColumn itself, because the combo's ValueMember is the
                ' Value of each ObjectNamed item. With nothing selected, the cast on the next line
                ' yields Nothing and reading its Type throws, so the outer Catch reports that the
                ' rule was not saved and the function returns False.
                .Column = CType(cmbFieldsColor.SelectedValue, GridEXColumn)
                ' Boolean columns are compared by the text of the boolean combo, not by typed
                ' values. The same text goes into Value1 and Value2, which LoadColorRule later
                ' shows in both value boxes.
                If CType(cmbFieldsColor.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    cColor.FilterType = "BOOLEAN"
                    .Value1 = CType(cmbConditionBooleanColor.Text, String)
                    .Value2 = CType(cmbConditionBooleanColor.Text, String)
                    ' TRUE and FALSE share an operator number, so the truth value being tested
                    ' survives only in the stored text. Text outside these six cases leaves
                    ' ConditionOperator as it was.
                    Select Case .Value2
                        Case "Is TRUE"
                            .ConditionOperator = 0
                        Case "Is FALSE"
                            .ConditionOperator = 0
                        Case "IsNot TRUE"
                            .ConditionOperator = 1
                        Case "IsNot FALSE"
                            .ConditionOperator = 1
                        Case "Is NULL"
                            .ConditionOperator = 12
                        Case "IsNot NULL"
                            .ConditionOperator = 13
                    End Select

                Else
                    ' Values are converted only when the value option is chosen. For a date-range
                    ' rule, Value1 and Value2 keep whatever the rule held before, and only
                    ' FilterDateTo is taken from the form.
                    If radValue.Checked Then
                        Try
                            ' Conversion uses the column's own type and the current culture, so
                            ' "1.5" or "1,5" may be rejected depending on locale. Key and Column
                            ' are already assigned when this fails and returns False.
                            ' IsNull and IsEmpty take no value, so an empty box is kept as an empty
                            ' string.
                            If txtValue1Color.Text.Trim = String.Empty AndAlso (CType(cmbCondition.SelectedItem, ConditionOperator) = ConditionOperator.IsNull OrElse CType(cmbCondition.SelectedItem, ConditionOperator) = ConditionOperator.IsEmpty) Then
                                .Value1 = String.Empty
                            Else
                                ' ChangeType gives the value the column's own type. For an integer
                                ' column the text "42" becomes an Int32, so the grid compares
                                ' numbers rather than strings. Text that cannot convert throws
                                ' into the Catch below.
                                Dim obj1 As Object = Convert.ChangeType(txtValue1Color.Text.Trim, .Column.Type)
                                .Value1 = obj1
                            End If
                        Catch
                            MessageBox.Show("Value 1 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Focus goes back to the rejected box with the caret at the end of its
                            ' text, so the user can correct it directly.
                            txtValue1Color.Focus()
                            txtValue1Color.SelectionStart = txtValue1Color.Text.Length
                            txtValue1Color.ScrollToCaret()
                            Return False
                        End Try

                        'Check if two values, if so check is entered correctly
                        If twoValues Then
                            ' LoadColorRule sets twoValues to True only for Between and
                            ' NotBetween. For every other operator Value2 is cleared, so no second
                            ' bound is stored.
                            Try
                                Dim obj2 As Object = Convert.ChangeType(TxtValue2Color.Text.Trim, .Column.Type)
                                .Value2 = obj2
                            Catch
                                MessageBox.Show("Value 2 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                TxtValue2Color.SelectionStart = 0
                                TxtValue2Color.ScrollToCaret()
                                Return False
                            End Try
                        Else
                            .Value2 = Nothing
                        End If
                    End If

                    ' Option Strict Off lets the selected item be assigned straight to
                    ' ConditionOperator. The combo holds the boxed ConditionOperator values that
                    ' ColorPopulateEnumCombo added.
                    .ConditionOperator = cmbCondition.SelectedItem
                    ' If neither option button is checked, FilterType keeps its earlier value.
                    If radDateRangeColor.Checked Then
                        cColor.FilterType = "DATE"
                    ElseIf radValue.Checked Then
                        cColor.FilterType = "VALUE"
                    End If
                    ' Val reads the leading number of the text and gives 0 when there is none:
                    ' "30" stores 30, "30 days" also stores 30, and an empty box stores 0.
                    ' FilterDateTo is written for value rules as well as date rules.
                    cColor.FilterDateTo = Val(txtDateToColor.Text)

                End If

                ' A Nothing TargetColumn is how a rule records that it applies to all columns.
                ' LoadColorRule turns it back into a checked All box with the target list
                ' disabled.
                If chkColumnsAllColor.CheckState = CheckState.Unchecked Then
                    .TargetColumn = CType(cmbFieldsSelectColor.SelectedValue, GridEXColumn)
                Else
                    .TargetColumn = Nothing
                End If

                ' Only the gradient mode and appearance are copied from the editor here. Colours
                ' and font are written to the file as cColor.FormatStyle holds them at that
                ' moment.
                cColor.FormatStyle.BackgroundGradientMode = cmbItemBkgStyleColor.SelectedItem
                cColor.FormatStyle.Appearance = cmbAppearence.SelectedItem
            End With

            ' Value1 is read only for Contains, and a missing Value1 counts as empty.
            If cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains _
                AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim = String.Empty) Then ' checks value1 with Trim so that whitespace alone counts as empty
                MessageBox.Show("Value field cannot be left empty when using 'Contains'. " + _
                     "Please enter a value in this field " + _
                     "or select 'IsNull' as the comparison.", "Impact Suite", _
                      MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtValue1Color.Focus()
                txtValue1Color.BackColor = SystemColors.Info
                Return False
            End If

            ' This is reached only after every check has passed, so rejected input never reaches
            ' the file. A failed write marks the form dirty again.
            IsDirty = False
            ' The table is rebuilt from every rule in aryColorRules, not only cColor, so all rules
            ' already in the list are written. Write errors are caught inside that method and do
            ' not change the True result returned here.
            Call ColorSaveColorRuleTable()
            ' Refresh redraws the conditions grid from the rule objects after the change.
            GridEX_Conditions.Refresh()
            Return True

        Catch Ex As Exception
            ' After a logged and shown exception the function falls through and returns False.
            LogError.Write(Ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved." & vbCrLf & vbCrLf & Ex.Message, "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    Private Sub ColorSaveColorRuleTable()
        Try

            Dim nRow As DataRow
            Dim cColor As myGridEXFormatCondition
            Dim dtColors As DataTable
            dtColors = dsColorsRules.Tables(0)
            ' Clearing the first table and then adding one row per rule makes the written file
            ' match aryColorRules row for row. A Nothing list writes an empty table over the
            ' previous file.
            dtColors.Clear()

            If aryColorRules IsNot Nothing Then

                For Each cColor In aryColorRules
                    nRow = dtColors.NewRow()
                    nRow("AllowMerge") = cColor.AllowMerge
                    If cColor.Column IsNot Nothing Then
                        nRow("Column2") = cColor.Column.Key
                    End If
                    ' The operator is stored as the text of its number. Values outside 0 to 15
                    ' match no case, and the column stays empty in that row.
                    Select Case cColor.ConditionOperator
                        Case 0
                            nRow("ConditionOperator") = "0"
                        Case 1
                            nRow("ConditionOperator") = "1"
                        Case 2
                            nRow("ConditionOperator") = "2"
                        Case 3
                            nRow("ConditionOperator") = "3"
                        Case 4
                            nRow("ConditionOperator") = "4"
                        Case 5
                            nRow("ConditionOperator") = "5"
                        Case 6
                            nRow("ConditionOperator") = "6"
                        Case 7
                            nRow("ConditionOperator") = "7"
                        Case 8
                            nRow("ConditionOperator") = "8"
                        Case 9
                            nRow("ConditionOperator") = "9"
                        Case 10
                            nRow("ConditionOperator") = "10"
                        Case 11
                            nRow("ConditionOperator") = "11"
                        Case 12
                            nRow("ConditionOperator") = "12"
                        Case 13
                            nRow("ConditionOperator") = "13"
                        Case 14
                            nRow("ConditionOperator") = "14"
                        Case 15
                            nRow("ConditionOperator") = "15"

                    End Select

                    nRow("isEnabled") = cColor.Enabled
                    If cColor.FilterCondition IsNot Nothing Then
                        nRow("FilterCondition") = cColor.Column.Key
                    End If
                    ' Colours are stored as ARGB integers through ToArgb. A colour whose ARGB is 0
                    ' is therefore stored as 0, which SetColorToLabel shows as black.
                    nRow("FormatStyle_Appearance") = cColor.FormatStyle.Appearance.ToString()
                    nRow("FormatStyle_BackColor") = cColor.FormatStyle.BackColor.ToArgb
                    nRow("FormatStyle_BackColorGradient") = cColor.FormatStyle.BackColorGradient.ToArgb
                    nRow("FormatStyle_BackgroundGradientMode") = cColor.FormatStyle.BackgroundGradientMode
                    nRow("FormatStyle_Blend") = cColor.FormatStyle.Blend
                    nRow("FormatStyle_BlendGradient") = cColor.FormatStyle.BlendGradient
                    ' Font name and size are read inside their own Try. A style whose Font cannot
                    ' be read leaves these columns empty, while the rest of the row is still
                    ' saved.
                    Try
                        nRow("FormatStyle_Font") = cColor.FormatStyle.Font.Name
                        nRow("FormatStyle_FontSize") = cColor.FormatStyle.Font.Size
                    Catch ex As Exception
                    End Try
                    ' Only the value 2 is written as True; 0 and 1 both become False, so the
                    ' three-state setting comes back from the file as two states. Italic,
                    ' strikeout and underline below use the same mapping.
                    Select Case cColor.FormatStyle.FontBold
                        Case 0
                            nRow("FormatStyle_FontBold") = False
                        Case 2
                            nRow("FormatStyle_FontBold") = True
                        Case 1
                            nRow("FormatStyle_FontBold") = False
                    End Select

                    Select Case cColor.FormatStyle.FontItalic
                        Case 0
                            nRow("FormatStyle_FontItalic") = False
                        Case 2
                            nRow("FormatStyle_FontItalic") = True
                        Case 1
                            nRow("FormatStyle_FontItalic") = False
                    End Select

                    Select Case cColor.FormatStyle.FontStrikeout
                        Case 0
                            nRow("FormatStyle_FontStrikeout") = False
                        Case 2
                            nRow("FormatStyle_FontStrikeout") = True
                        Case 1
                            nRow("FormatStyle_FontStrikeout") = False
                    End Select

                    Select Case cColor.FormatStyle.FontUnderline
                        Case 0
                            nRow("FormatStyle_FontUnderline") = False
                        Case 2
                            nRow("FormatStyle_FontUnderline") = True
                        Case 1
                            nRow("FormatStyle_FontUnderline") = False
                    End Select

                    nRow("FormatStyle_ForeColor") = cColor.FormatStyle.ForeColor.ToArgb
                    nRow("FormatStyle_Key") = cColor.FormatStyle.Key
                    nRow("Key") = cColor.Key
                    If cColor.TargetColumn IsNot Nothing AndAlso cColor.TargetColumn.Key IsNot String.Empty Then
                        nRow("TargetColumn") = cColor.TargetColumn.Key
                    End If
                    ' CStr turns typed values back into text using the current culture: an Int32
                    ' 42 becomes "42", and a Double 1.5 becomes "1,5" where the comma is the
                    ' decimal sign.
                    nRow("Value1") = CStr(cColor.Value1)
                    nRow("Value2") = CStr(cColor.Value2)

                    nRow("FilterType") = cColor.FilterType
                    nRow("FilterDateFrom") = cColor.FilterDateFrom
                    nRow("FilterDateTo") = cColor.FilterDateTo
                    nRow("FilterNumeric") = cColor.FilterNumeric
                    nRow("FilterString") = cColor.FilterString
                    dtColors.Rows.Add(nRow)

                Next
            End If

            ' WriteSchema puts the table's schema in the same file as the rows, so the column
            ' types are stored with the data.
            dsColorsRules.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)

        Catch Ex As Exception
            LogError.Write(Ex, "SaveColrRuleTable")
            ' Setting IsDirty back to True re-enables Save so the write can be tried again. The
            ' error is only logged; the user is not shown a message.
            IsDirty = True
        End Try
    End Sub

    Private Sub ColorAddhandlers()
        ' Removing the handlers first keeps each one attached at most once. AddHandler on a
        ' handler that is already attached would make it run twice per event, while RemoveHandler
        ' on one that is not attached does nothing.
        ColorRemovehandlers()
        AddHandler txtNameColor.TextChanged, AddressOf txtName_TextChanged
        AddHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        AddHandler cmbFieldsColor.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        AddHandler cmbItemBkgStyleColor.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        AddHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged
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
    ''' This must list exactly the same event and handler pairs as ColorAddhandlers. A pair missing
    ''' here would gain one more attachment on every ColorAddhandlers call.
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

    Private Sub ColorPopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As Type)
        Try
            ' The combo is cleared first so that repeated calls do not duplicate items.
            combo.Items.Clear()

            ' The items are the boxed enum values themselves, ordered by underlying value. So
            ' SelectedItem can be assigned to an enum property, and assigning an enum value to
            ' SelectedItem selects the matching item.
            Dim arr As Array = [Enum].GetValues(enumType)

            For Each o As Object In arr
                combo.Items.Add(o)
            Next

        Catch Ex As Exception
            LogError.Write(Ex, "PopulateEnumCombo")
        End Try
    End Sub

    Private Sub ColorPopulateCombos()
        Try
            Dim cColumn As GridEXColumn
            Dim sort As ColumnCaptionSort

            sort = New ColumnCaptionSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)

            Dim objnd As ACTData.ACTTableName

            'Populat business object and then populate fields combo
            Dim aryFields As New ArrayList
            ' The rule column list holds only visible columns that are also shown in the field
            ' chooser. It is then sorted with a ColumnNameSort built on the invariant culture, so
            ' the order does not depend on the user's locale.
            For Each cColumn In GridEx.RootTable.Columns
                If cColumn.Visible AndAlso cColumn.ShowInFieldChooser Then
                    ' Each item pairs the GridEXColumn with its display name. ValueMember "Value"
                    ' makes SelectedValue the column object that SaveColorRule casts.
                    aryFields.Add(New ObjectNamed(cColumn, GetColumnFriendlyName(cColumn, "Prefix", objnd.ToString)))
                End If
            Next

            Dim cinfo As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo

            Dim myNameSortField As New ColumnNameSort(cinfo, CompareOptions.StringSort)
            aryFields.Sort(myNameSortField)
            cmbFieldsColor.DataSource = aryFields
            cmbFieldsColor.ValueMember = "Value"
            cmbFieldsColor.DisplayMember = "Name"

            Dim aSelect As New ArrayList
            Dim intCurCol As Integer
            ' The target column list follows the grid's column positions and is not sorted. Unlike
            ' the rule column list, it also includes visible columns that are hidden from the
            ' field chooser.
            For intCurCol = 0 To GridEx.RootTable.Columns.Count - 1
                cColumn = GridEx.RootTable.Columns.GetColumnInPosition(intCurCol)
                If cColumn.Visible Then
                    aSelect.Add(New ObjectNamed(cColumn, GetColumnFriendlyName(cColumn, "Prefix", objnd.ToString)))
                End If
            Next intCurCol
            cmbFieldsSelectColor.DataSource = aSelect
            cmbFieldsSelectColor.ValueMember = "Value"
            cmbFieldsSelectColor.DisplayMember = "Name"

            ' Each enum combo is filled in its own Try, so a failure on one leaves the others
            ' filled, and the log tag names the combo.
            Try
                ColorPopulateEnumCombo(cmbCondition, GetType(Janus.Windows.GridEX.ConditionOperator))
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

        Catch Ex As Exception
            LogError.Write(Ex, "frmRules2:PopulateCombos")
        End Try
    End Sub

    Private Function GetConditionValues() As Boolean
        Try

            ' This always returns True; only the Catch path would fall through to the default
            ' False.
            Return True

        Catch ex As Exception
            LogError.Write(ex, "GetConditionValues")
        End Try
    End Function

    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)
        Try
            ' An empty colour is shown as a white label with grey text instead of a colour swatch.
            If color.IsEmpty Then
                label.BackColor = Color.White
                label.ForeColor = Color.Gray
            Else
                ' An unnamed colour's Name is its ARGB value in hex, so Name "0" means ARGB 0,
                ' which is fully transparent; it is shown as opaque black. Back and fore colours
                ' match, so the label is a plain swatch with its text hidden.
                If color.Name = "0" Then color = Color.Black
                label.BackColor = color
                label.ForeColor = color
            End If

        Catch ex As Exception
            LogError.Write(ex, "SetColorToLabel")
        End Try
    End Sub


    Private Sub SetRuleConditionOptions(ByVal Condition As Integer)
        Try
            Dim datevis As Boolean = False
            Dim textvis As Boolean = False

            ' Condition 1 enables the date box, and 2 or 3 enables the value box. Any other number
            ' leaves both disabled and leaves pnlColorCondition as it was. Both option buttons are
            ' enabled in every case.
            Select Case Condition
                Case 1 'DATE IS ENTERED
                    datevis = True
                    pnlColorCondition.Enabled = True
                Case 2 'NUMBER IS ENTERED
                    textvis = True
                    pnlColorCondition.Enabled = True
                Case 3 'TEXT IS ENTERED
                    textvis = True
                    pnlColorCondition.Enabled = True

            End Select

            lblCurrentDate.Enabled = datevis
            lblFuture.Enabled = datevis
            txtDateToColor.Enabled = datevis
            txtValue1Color.Enabled = textvis
            radDateRangeColor.Enabled = True
            radValue.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "SetRuleConditionOptions")
        End Try
    End Sub

    Private Sub EnableConditions(ByVal FieldType As String)

        ' Any field type other than "BOOLEAN" restores the standard operator combo with every
        ' value and date input enabled. LoadColorRule calls this after SetRuleConditionOptions, so
        ' for non-boolean rules these settings override that method's split between the date box
        ' and the value box.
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
                lblCurrentDate.Enabled = False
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
                lblCurrentDate.Enabled = True
                lblFuture.Enabled = True

        End Select
    End Sub

    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Conditions.LoadingRow
        Try
            ' Only record rows carry a rule; other row types are skipped. The bound DataRow is the
            ' myGridEXFormatCondition itself, and its Enabled flag sets the row's check box.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim c As myGridEXFormatCondition
                c = e.Row.DataRow
                e.Row.IsChecked = c.Enabled
            End If
        Catch ex As Exception : LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try
    End Sub
#End Region

    ' Joined from 023's copy of frmDesigner: the dirty flag, and loading a colour rule and a column set.
    ''' <summary>
    ''' Setting the flag also enables or disables Save, so the button shows whether edits are
    ''' unsaved.
    ''' </summary>
    Friend Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
            uiBtnSave.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the editor from one rule and makes it the current rule. The controls stay unchanged
    ''' when cColorRule is Nothing.
    ''' </summary>
    Private Sub LoadColorRule(ByVal cColorRule As GridExFunctions.myGridEXFormatCondition)
        Try

            ' Handlers are detached so that the values set below do not run the change handlers.
            ' They are reattached at the end of the Try.
            ColorRemovehandlers()

            pnlColorandFont.Enabled = True
            pnlColorCondition.Enabled = True
            pnlColorRuleName.Enabled = True

            ' When cColorRule is Nothing, the panels are still enabled, but the controls keep
            ' their previous contents and _CurrentColorRule is not changed.
            If cColorRule Is Nothing = False Then

                txtNameColor.Text = cColorRule.Key

                If cColorRule.Column Is Nothing Then
                    cmbFieldsColor.SelectedIndex = -1
                Else
                    ' Items are matched by reference with Is, so the rule's Column must be the
                    ' same GridEXColumn object that ColorPopulateCombos put in the list. With no
                    ' match the previous selection stays, and an empty selection is set to the
                    ' first item further down.
                    For Each objCombo As ObjectNamed In cmbFieldsColor.Items
                        If objCombo.Value Is cColorRule.Column Then
                            cmbFieldsColor.SelectedItem = [objCombo]
                        End If
                    Next
                End If

                ' No TargetColumn means the rule applies to all columns. This is shown as a
                ' checked All box with the target list disabled.
                If cColorRule.TargetColumn Is Nothing Then
                    cmbFieldsSelectColor.SelectedIndex = -1
                    chkColumnsAllColor.CheckState = CheckState.Checked
                    cmbFieldsSelectColor.Enabled = False
                Else
                    ' Assigning SelectedValue selects the item whose Value is this column, because
                    ' the list's ValueMember is "Value".
                    cmbFieldsSelectColor.SelectedValue = cColorRule.TargetColumn
                    chkColumnsAllColor.CheckState = CheckState.Unchecked
                    cmbFieldsSelectColor.Enabled = True
                End If

                ' Assigning the enum value selects the matching boxed item that
                ' ColorPopulateEnumCombo added.
                cmbCondition.SelectedItem = cColorRule.ConditionOperator

                Dim indexGradient As Object
                Dim Item As String
                For Each indexGradient In cmbItemBkgStyleColor.Items
                    Item = ""
                Next

                cmbItemBkgStyleColor.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode

                cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance

                ' These values are provisional; the FilterType switch below sets both boxes again.
                txtValue1Color.Text = CStr(cColorRule.Value1)
                TxtValue2Color.Text = CStr(cColorRule.Value2)

                ' Between and NotBetween need a second bound. The second box is shown, the first
                ' box is narrowed from 208 to 84, and twoValues tells SaveColorRule to convert
                ' Value2.
                Select Case cColorRule.ConditionOperator
                    Case Janus.Windows.GridEX.ConditionOperator.Between, Janus.Windows.GridEX.ConditionOperator.NotBetween
                        TxtValue2Color.Visible = True
                        txtValue1Color.Width = 84
                        twoValues = True

                    Case Else
                        TxtValue2Color.Visible = False
                        txtValue1Color.Width = 208
                        twoValues = False
                End Select

                SetColorToLabel(lblTextColorColor, cColorRule.FormatStyle.ForeColor)
                SetColorToLabel(lblBkgColor1Color, cColorRule.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColor2Color, cColorRule.FormatStyle.BackColorGradient)

                ' Only one style is previewed, chosen in the order bold, italic, strikeout,
                ' underline, so a bold italic rule previews as bold only. Each branch builds a new
                ' Font from the style's name and size.
                If cColorRule.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then
                    lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name,
                                                     cColorRule.FormatStyle.Font.Size,
                                                     FontStyle.Bold)
                ElseIf cColorRule.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then
                    lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name,
                                                     cColorRule.FormatStyle.Font.Size,
                                                     FontStyle.Italic)
                ElseIf cColorRule.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then
                    lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name,
                                                     cColorRule.FormatStyle.Font.Size,
                                                     FontStyle.Strikeout)
                ElseIf cColorRule.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then
                    lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name,
                                                     cColorRule.FormatStyle.Font.Size,
                                                     FontStyle.Underline)
                Else
                    lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name,
                                                     cColorRule.FormatStyle.Font.Size,
                                                     FontStyle.Regular)
                End If

                ' Size is formatted with the current culture, so a 9.75 point Tahoma font reads
                ' "9.75 pt. Tahoma", or "9,75 pt. Tahoma" where the comma is the decimal sign.
                lblRowsFontColor.Text = cColorRule.FormatStyle.Font.Size.ToString() & " pt. " &
                                        cColorRule.FormatStyle.Font.Name

                ' Conditions
                Select Case cColorRule.FilterType
                    ' A date rule clears both value boxes and shows FilterDateTo, the number that
                    ' SaveColorRule read with Val.
                    Case "DATE"
                        SetRuleConditionOptions(1)
                        radDateRangeColor.Checked = True
                        txtDateToColor.Text = CStr(cColorRule.FilterDateTo)
                        txtValue1Color.Text = ""
                        TxtValue2Color.Text = ""
                    Case "BOOLEAN"
                        SetRuleConditionOptions(2)
                        EnableConditions("BOOLEAN")
                        txtDateToColor.Text = ""
                        txtValue1Color.Text = CStr(cColorRule.Value1)
                        ' A boolean rule stores the same text in Value1 and Value2, so filling the
                        ' second box from Value1 shows that same text.
                        TxtValue2Color.Text = CStr(cColorRule.Value1)
                    Case Else
                        SetRuleConditionOptions(2)
                        radValue.Checked = True
                        txtDateToColor.Text = ""
                        txtValue1Color.Text = CStr(cColorRule.Value1)
                        TxtValue2Color.Text = CStr(cColorRule.Value2)
                End Select

                ' This runs after the switch, so boolean rules use the boolean combo and every
                ' other rule gets the standard inputs back, whatever SetRuleConditionOptions
                ' disabled above.
                If cColorRule.FilterType.ToUpper() = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If

                ' set to read
                _CurrentColorRule = cColorRule

                ' A rule whose column was not found in the list falls back to the first field.
                If cmbFieldsColor.SelectedIndex < 0 Then cmbFieldsColor.SelectedIndex = 0

            End If

            ' Handlers are reattached only here, after every control holds the rule's values.
            ColorAddhandlers()

        Catch ex As Exception
            LogError.Write(ex, "LoadColorRule")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the layout file of the set selected in lstColumnSets into the grid. It then records
    ''' that set as current in preferences and refreshes the lists and properties that depend on it.
    ''' </summary>
    Private Sub LoadGridExLayout()
        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim FolderName As String = String.Empty

            If Preferences.SharedPreferences Then
                FolderName = PreferencesEntity.PreferenceFolderShared
            Else
                FolderName = Preferences.PreferenceFolderLocal(EntityName)
            End If

            ' The layout file path is the preference folder, a backslash and the selected set's file
            ' name (the list holds names with their extension): "Default.layout" reads
            ' "<folder>\Default.layout".
            Dim myConfigFile As String = FolderName & "\" & lstColumnSets.SelectedItem.value.ToString() & IIf(lstColumnSets.SelectedItem.value.ToString().ToUpper.EndsWith(".LAYOUT"), "", ".layout")

            ' LoadColor is True only for the four host view names listed below and False for every
            ' other view. GridExLoadLayouts receives it as its last argument.
            If IO.File.Exists(myConfigFile) Then
                Dim LoadColor As Boolean = False

                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactListView", "Act.UI.ICompanyListView", "Act.UI.IGroupListView", "Act.UI.IOpportunityView"
                        LoadColor = True

                    Case Else
                        LoadColor = False

                End Select

                GridExFunctions.GridExLoadLayouts(myConfigFile,
                                                    String.Empty,
                                                    GridEx,
                                                    HostFramework,
                                                    Nothing,
                                                    HostTableName,
                                                    EntityManager,
                                                    VirtualMode,
                                                    LoadColor)

            Else
                ' A missing file is reported, but the steps after the If still run. The selected
                ' name is therefore recorded in preferences even though nothing was loaded.
                MessageBox.Show("File is missing:" & vbCrLf & vbCrLf & myConfigFile, "Impact", MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)

            End If

            ' The name is recorded as it appears in the list, with or without ".layout", under a
            ' key chosen by view mode. Page mode uses the tab's key, with "GroupsView" for unknown
            ' tabs; Component uses "Component"; List, TimelineList and any other mode use
            ' "ListView".
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.Page
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.CompanyView
                            Preferences.CurrentGridExLayoutFileName(Me.EntityName, "CompanyView") =
                                lstColumnSets.SelectedItem.value.ToString()
                        Case GallanexEnumorators.EntityTabMode.ContactsView
                            Preferences.CurrentGridExLayoutFileName(Me.EntityName, "ContactView") =
                                lstColumnSets.SelectedItem.value.ToString()
                        Case GallanexEnumorators.EntityTabMode.GroupsView
                            Preferences.CurrentGridExLayoutFileName(Me.EntityName, "GroupsView") =
                                lstColumnSets.SelectedItem.value.ToString()
                        Case GallanexEnumorators.EntityTabMode.OpportunitiesView
                            Preferences.CurrentGridExLayoutFileName(Me.EntityName, "OpportunitiesView") =
                                lstColumnSets.SelectedItem.value.ToString()
                        Case Else
                            Preferences.CurrentGridExLayoutFileName(Me.EntityName, "GroupsView") =
                                lstColumnSets.SelectedItem.value.ToString()
                    End Select

                Case GallanexEnumorators.EntityViewMode.Component
                    Preferences.CurrentGridExLayoutFileName(Me.EntityName, "Component") =
                        lstColumnSets.SelectedItem.value.ToString()
                Case GallanexEnumorators.EntityViewMode.List
                    Preferences.CurrentGridExLayoutFileName(Me.EntityName, "ListView") =
                        lstColumnSets.SelectedItem.value.ToString()
                Case GallanexEnumorators.EntityViewMode.TimelineList
                    Preferences.CurrentGridExLayoutFileName(Me.EntityName, "ListView") =
                        lstColumnSets.SelectedItem.value.ToString()
                Case Else
                    Preferences.CurrentGridExLayoutFileName(Me.EntityName, "ListView") =
                        lstColumnSets.SelectedItem.value.ToString()
            End Select

            UpdateTableSelection()

            PopulateListsSQL()

            ' When only one column set is left, the delete button is disabled, so the last set
            ' cannot be removed from this form.
            If lstColumnSets.Items.Count = 1 Then
                uiBtnDeleteColumnSet.Enabled = False
            Else
                uiBtnDeleteColumnSet.Enabled = True
            End If

            ReadGridProperties()

        Catch ex As Exception
            ' Errors are logged under the name of the selection handler that calls this method.
            LogError.Write(ex, "lstColumnSets_SelectedIndexChanged")
        End Try
    End Sub

    ' Joined from frmDesignerMobile (PopulateColumSets attaches it).
    Private Sub lstColumnSets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Save the current search criteria 
            SaveSelectedFields()

            ' LoadGridExLayout runs only after SaveSelectedFields has returned, so the previous
            ' set's fields are saved before the grid gets the new layout. The list's selected
            ' value names the file that is loaded.
            LoadGridExLayout()

        Catch ex As Exception
            LogError.Write(ex, "lstColumnSets_SelectedIndexChanged")
        End Try
    End Sub

End Class
