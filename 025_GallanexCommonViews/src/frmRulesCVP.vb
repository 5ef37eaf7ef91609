' Provides a modal editor for a list of conditional row-colouring rules on a grid table, and
' writes the list to XML. Before calling ShowDialog(table), the caller supplies the rule list
' (AryConditions), the source grid (oGrid), a DataSet whose first table holds the saved rules
' (oDataSetRule) and the XML path (TableNameRule), and can also set CurrentRow and FirstRow. The
' rule list on the left is bound to that list, and moving the selection first saves the rule being
' edited from the controls (SaveColorRule), then loads the newly selected rule into them
' (LoadColorRule). While a rule loads, change handlers are detached, so only user edits set
' IsDirty, and SaveColorRule writes the controls back only when IsDirty is set. Colour and font
' pickers write straight into the current rule's FormatStyle, while every other control is copied
' into the rule only at save time. Each save rebuilds the whole DataSet table from the list and
' writes it as XML with schema, and optionally to a second task-list file.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes

Public Class frmRulesCVP

    ''' <summary>
    ''' Grid table whose columns fill the two field combos; ShowDialog sets it before PopulateCombos
    ''' reads it.
    ''' </summary>
    Private mTable As GridEXTable
    ''' <summary>
    ''' Caller-owned rule list that jsgConditions is bound to; uiBtnAdd appends to it in place, so
    ''' the caller's list holds new rules after the dialog closes.
    ''' </summary>
    Private m_AryConditions As System.Collections.ArrayList
    ''' <summary>
    ''' Used only by uiBtnAdd, which takes column index 1 of its root table as the default column
    ''' for a new rule.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Only Tables(0) is used: SaveColorRuleTable clears it and refills it from the rule list on
    ''' every save.
    ''' </summary>
    Private m_DataSetRule As System.Data.DataSet
    Private m_TableNameRule As String = String.Empty
    ''' <summary>
    ''' Set only by ShowValueBoxes: True for Between and NotBetween. SaveColorRule reads it to
    ''' decide whether Value2 is converted and stored or set to Nothing.
    ''' </summary>
    Private twoValues As Boolean
    ''' <summary>
    ''' Points at the same object as the selected list entry, not a copy, so the colour and font
    ''' pickers change the rule in the list at once. It stays Nothing until the first LoadColorRule,
    ''' and SaveColorRule does nothing for Nothing.
    ''' </summary>
    Private _CurrentColorRule As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
    ''' <summary>
    ''' Row to select again when the dialog opens; -1 skips the restore, and so does any value not
    ''' below the grid's row count.
    ''' </summary>
    Private m_CurrentRow As Integer = 0
    ''' <summary>
    ''' First visible row to restore on open; 0 leaves the grid's own scroll position.
    ''' </summary>
    Private m_FirstRow As Integer = 0
    ''' <summary>
    ''' Backing flag for IsDirty. Some handlers write it directly and enable uiBtnSave themselves,
    ''' which gives the same result as going through the setter.
    ''' </summary>
    Private _isDirty As Boolean = False

    ''' <summary>
    ''' Used only to build the task-list preferences path when chkApplyToTaskList is ticked.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework)
        MyBase.New()
        InitializeComponent()
        Me.HostFramework = HostFramework
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' The setter keeps uiBtnSave enabled exactly while there are unsaved edits. SaveColorRule
    ''' copies the controls into the rule only when this is True.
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

    Public Property AryConditions() As ArrayList
        Get
            Return m_AryConditions
        End Get
        Set(ByVal Value As ArrayList)
            m_AryConditions = Value
        End Set
    End Property

    Public Property oGrid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
        End Set
    End Property

    Public Property oDataSetRule() As DataSet
        Get
            Return m_DataSetRule
        End Get
        Set(ByVal Value As DataSet)
            m_DataSetRule = Value
        End Set
    End Property

    Public Property TableNameRule() As String
        Get
            Return m_TableNameRule
        End Get
        Set(ByVal Value As String)
            m_TableNameRule = Value
        End Set
    End Property

    Public Property CurrentRow() As Integer
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal Value As Integer)
            m_CurrentRow = Value
        End Set
    End Property

    Public Property FirstRow() As Integer
        Get
            Return m_FirstRow
        End Get
        Set(ByVal Value As Integer)
            m_FirstRow = Value
        End Set
    End Property

#End Region

#Region "Form Loading And initialisation "

    ''' <summary>
    ''' The order matters here. mTable must be set before PopulateCombos reads its columns, and the
    ''' list must be bound before rows can be selected. The SelectionChanged handler is attached
    ''' only after the first Row assignment, so that move does not trigger a save and load, while
    ''' the later restore of CurrentRow does go through the handler and loads that rule into the
    ''' editor.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal table As GridEXTable)

        Try
            mTable = table
            PopulateCombos()
            jsgConditions.SetDataBinding(AryConditions, "")
            jsgConditions.Row = -3
            AddHandler jsgConditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged

            ' Restore the previous selected row
            Try
                ' Guards the restore: with 3 rules and CurrentRow 5 the test 3 > 5 fails and the
                ' selection is left alone. Any error in this block is swallowed, so the dialog
                ' still opens.
                If CurrentRow <> -1 Then
                    If jsgConditions.RowCount > CurrentRow Then
                        jsgConditions.Row = CurrentRow
                    End If
                End If
                ' Restore the previous first row
                If FirstRow <> 0 Then
                    jsgConditions.FirstRow = FirstRow
                End If
            Catch ex As Exception

            End Try

            ' Calls the inherited parameterless ShowDialog, which blocks until the form closes.
            ShowDialog()
        Catch ex As ArgumentException
            Gallanex.Common.Utilities.LogError.Write(ex, "frmRules2:ShowFormatConditionsForm")
        End Try

    End Sub

#End Region

#Region "Load Color Rules"

    ''' <summary>
    ''' Copies one rule into the editor controls and makes it the current rule. Handlers are
    ''' detached first, so that setting combos, boxes and radio buttons does not mark the form dirty
    ''' or run the change logic, and they are attached again at the end.
    ''' </summary>
    Private Sub LoadColorRule(ByVal cColorRule As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
        Try
            'remove the handlers to reset the variables
            Removehandlers()

            'Load the data into the objects
            groupConditionCriteria.Enabled = True
            groupConditionRuleName.Enabled = True
            groupConditionColor.Enabled = True
            txtName.Text = cColorRule.Key
            ' Matching is by reference: the combo entry whose wrapped column is the very same
            ' object as the rule's column is selected. If no entry matches, the combo keeps
            ' whatever it showed before.
            If cColorRule.Column Is Nothing Then
                cmbFields.SelectedIndex = -1
            Else
                For Each c As Gallanex.Common.Classes.Objects.ObjectNamed In cmbFields.Items
                    If c.Value Is cColorRule.Column Then cmbFields.SelectedItem = c
                Next
            End If

            ' A rule with no target column styles every column, so the "all columns" box is ticked
            ' and the column picker is disabled.
            If cColorRule.TargetColumn Is Nothing Then
                cmbFieldsSelect.SelectedIndex = -1
                chkColumnsAll.CheckState = CheckState.Checked
                cmbFieldsSelect.Enabled = False
            Else
                cmbFieldsSelect.SelectedValue = cColorRule.TargetColumn
                ' False converts to CheckState.Unchecked, which has the value 0.
                chkColumnsAll.CheckState = False
                cmbFieldsSelect.Enabled = True
            End If


            ' cmbCondition's handler is detached at this point, so ShowValueBoxes is called here
            ' to set twoValues and TxtValue2's visibility for the loaded operator.
            cmbCondition.SelectedItem = cColorRule.ConditionOperator
            ShowValueBoxes(cColorRule.ConditionOperator)
            ' Enum combos hold boxed enum values (see PopulateEnumCombo), so assigning the enum
            ' value selects the matching item.
            cmbItemBkgStyle.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode
            cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance

            txtValue1.Text = cColorRule.Value1
            TxtValue2.Text = cColorRule.Value2

            ' lblBkgColor1 and lblBkgColorTop both show the primary back colour, and lblBkgColor2
            ' shows the gradient colour.
            SetColorToLabel(lblTextColor, cColorRule.FormatStyle.ForeColor)
            SetColorToLabel(lblBkgColor1, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColorTop, cColorRule.FormatStyle.BackColor)

            SetColorToLabel(lblBkgColor2, cColorRule.FormatStyle.BackColorGradient)

            ' Every true flag is applied, so a rule that is both bold and italic previews as both.
            Dim fontStyleToShow As FontStyle = FontStyle.Regular
            If cColorRule.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
            If cColorRule.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
            If cColorRule.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
            If cColorRule.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
            ' The preview font is rebuilt from the rule's font name and size plus its separate
            ' TriState flags. This mirrors btnRowsFont_Click, which stores the style only in those
            ' flags.
            lblRowsFont.Font = New System.Drawing.Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, fontStyleToShow)
            lblRowsFont.Text = cColorRule.FormatStyle.Font.Size.ToString & " pt. " & cColorRule.FormatStyle.Font.Name

            ' FilterType picks the criteria mode. "DATE" turns on the date box with FilterDateTo
            ' and clears the value boxes, "BOOLEAN" selects the stored text in the three-way
            ' boolean list, and any other value, including "VALUE", loads Value1 and Value2 into
            ' the text boxes.
            Select Case cColorRule.FilterType
                Case "DATE"
                    SetRuleConditionOptions(1)
                    radDateRange.Checked = True
                    txtDateTo.Text = cColorRule.FilterDateTo
                    txtValue1.Text = ""
                    TxtValue2.Text = ""
                Case "BOOLEAN"
                    SetRuleConditionOptions(2)
                    EnableConditions("BOOLEAN")
                    txtDateTo.Text = ""
                    txtValue1.Text = cColorRule.Value1
                    TxtValue2.Text = cColorRule.Value1
                    cmbConditionBoolean.SelectedItem = cColorRule.Value2
                Case Else
                    SetRuleConditionOptions(2)
                    radValue.Checked = True
                    txtDateTo.Text = ""
                    txtValue1.Text = cColorRule.Value1
                    TxtValue2.Text = cColorRule.Value2
            End Select

            ' This runs after the Select, so the enabled and visible states it sets are the ones
            ' left on the controls.
            If cColorRule.FilterType.ToUpper = "BOOLEAN" Then
                EnableConditions("BOOLEAN")
            Else
                EnableConditions("STRING")
            End If

            'This object is holding a reference to cColorRule.
            'the changes done to cColorRule are automatically reflected here.
            _CurrentColorRule = cColorRule

            ' From here on, user edits reach the handlers and set IsDirty.
            Addhandlers()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadColorRule")
        End Try

    End Sub

#End Region

#Region "Save Color Rules"

    ''' <summary>
    ''' Writes the editor controls back into cColor and saves the whole list. It returns True when
    ''' there is nothing to do (cColor is Nothing or IsDirty is False) or when the save succeeds. It
    ''' returns False when a value fails validation or an exception is caught. Selection change, Add
    ''' and Remove go ahead only on True.
    ''' </summary>
    Private Function SaveColorRule(ByVal cColor As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition) As Boolean
        Try
            If cColor IsNot Nothing AndAlso IsDirty Then

                'Fill in all data
                cColor.Key = txtName.Text
                ' ValueMember is "Value", so SelectedValue is the GridEXColumn wrapped by the
                ' chosen entry.
                cColor.Column = cmbFields.SelectedValue

                ' A missing column selection makes this cast throw. The catch below logs it, tells
                ' the user and returns False, so callers treat it as a failed save and stay on the
                ' current rule.
                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    cColor.FilterType = "BOOLEAN"

                    'Translate the three conditional options for boolean columns 
                    '   back to GridExCondition that the system understands
                    cColor.Value1 = cmbConditionBoolean.Text
                    cColor.Value2 = cmbConditionBoolean.Text
                    Select Case cColor.Value2
                        Case "Is TRUE"
                            cColor.ConditionOperator = ConditionOperator.Equal
                        Case "Is FALSE"
                            cColor.ConditionOperator = ConditionOperator.Equal
                        Case "IsNot TRUE"
                            cColor.ConditionOperator = ConditionOperator.NotEqual
                        Case "IsNot FALSE"
                            cColor.ConditionOperator = ConditionOperator.NotEqual
                        Case "Is NULL"
                            cColor.ConditionOperator = ConditionOperator.IsNull
                        Case "IsNot NULL"
                            cColor.ConditionOperator = ConditionOperator.IsNotNull
                    End Select

                Else

                    ' Values are converted to the column's data type. For an Int32 column, "12" is
                    ' stored as 12, while "abc" throws, shows the message and returns False. Key
                    ' and Column have already been written to the rule by then. In date mode this
                    ' block is skipped and Value1 and Value2 keep their previous contents.
                    If radValue.Checked Then
                        Try
                            'msgboxresult if field is incorrect format
                            Dim v1 As Object = Convert.ChangeType(txtValue1.Text.Trim, cColor.Column.Type)
                            cColor.Value1 = v1
                        Catch
                            'Must be an incorrect input value, error message
                            MessageBox.Show("Value 1 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtValue1.Focus()
                            txtValue1.SelectionStart = txtValue1.Text.Length
                            txtValue1.ScrollToCaret()
                            Return False
                        End Try
                        If twoValues Then
                            Try
                                'msgboxresult if field is incorrect format
                                Dim v2 As Object = Convert.ChangeType(TxtValue2.Text.Trim, cColor.Column.Type)
                                cColor.Value2 = v2
                            Catch
                                'Must be an incorrect input value, error message
                                MessageBox.Show("Value 2 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                TxtValue2.SelectionStart = 0
                                TxtValue2.ScrollToCaret()
                                Return False
                            End Try
                        Else
                            cColor.Value2 = Nothing
                        End If
                    End If
                    ' The operator is taken from the combo in both value and date modes.
                    cColor.ConditionOperator = cmbCondition.SelectedItem

                    If radDateRange.Checked Then
                        cColor.FilterType = "DATE"
                    ElseIf radValue.Checked Then
                        cColor.FilterType = "VALUE"
                    End If
                    ' Val reads the leading number of the text: "30 days" gives 30, and an empty
                    ' box gives 0.
                    cColor.FilterDateTo = Val(txtDateTo.Text)
                End If

                'Set selected columns
                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    cColor.TargetColumn = cmbFieldsSelect.SelectedValue
                Else
                    cColor.TargetColumn = Nothing
                End If

                cColor.FormatStyle.BackgroundGradientMode = cmbItemBkgStyle.SelectedItem
                cColor.FormatStyle.Appearance = cmbAppearence.SelectedItem

                ' Contains with an empty Value1 is rejected. The check runs before
                ' SaveColorRuleTable, so nothing is written to disk.
                If cColor.ConditionOperator = ConditionOperator.Contains AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim = String.Empty) Then
                    MessageBox.Show("Value field cannot be left empty when using 'Contains'. Please enter a value in this field or select 'IsNull' as the comparison.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtValue1.Focus()
                    Return False
                End If
                ' Saves every rule in the list, not just this one. An exception from it lands in
                ' the Catch below and makes this function return False.
                SaveColorRuleTable()
                'change this to False
                IsDirty = False
                ' Redraws the rule list so FormattingRow previews the updated style.
                jsgConditions.Refresh()
            End If
            ' Also reached when there was nothing to save, so callers can go ahead.
            Return True

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds Tables(0) from scratch each time, so the table always matches the list's current
    ''' contents and order. Every column name used below must exist in the table's schema. Errors
    ''' are logged and rethrown, so SaveColorRule and uiBtnRemove_Click see the failure.
    ''' </summary>
    Private Sub SaveColorRuleTable()

        Try

            Dim newRow As DataRow
            Dim tbl As DataTable = oDataSetRule.Tables(0)

            tbl.Clear()
            If AryConditions Is Nothing = False Then
                For Each c As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In AryConditions
                    newRow = tbl.NewRow

                    newRow.Item("AllowMerge") = c.AllowMerge
                    ' Reads c.Column.Key for every rule, so each rule in the list needs a column.
                    newRow.Item("Column2") = c.Column.Key
                    ' Each operator is stored as a numeric string, for example Between as "6" and
                    ' IsNull as "12". An operator not listed here leaves the column unset in the
                    ' new row.
                    Select Case c.ConditionOperator
                        Case ConditionOperator.Equal
                            newRow.Item("ConditionOperator") = "0"
                        Case ConditionOperator.NotEqual
                            newRow.Item("ConditionOperator") = "1"
                        Case ConditionOperator.GreaterThan
                            newRow.Item("ConditionOperator") = "2"
                        Case ConditionOperator.GreaterThanOrEqualTo
                            newRow.Item("ConditionOperator") = "3"
                        Case ConditionOperator.LessThan
                            newRow.Item("ConditionOperator") = "4"
                        Case ConditionOperator.LessThanOrEqualTo
                            newRow.Item("ConditionOperator") = "5"
                        Case ConditionOperator.Between
                            newRow.Item("ConditionOperator") = "6"
                        Case ConditionOperator.NotBetween
                            newRow.Item("ConditionOperator") = "7"
                        Case ConditionOperator.Contains
                            newRow.Item("ConditionOperator") = "8"
                        Case ConditionOperator.NotContains
                            newRow.Item("ConditionOperator") = "9"
                        Case ConditionOperator.BeginsWith
                            newRow.Item("ConditionOperator") = "10"
                        Case ConditionOperator.EndsWith
                            newRow.Item("ConditionOperator") = "11"
                        Case ConditionOperator.IsNull
                            newRow.Item("ConditionOperator") = "12"
                        Case ConditionOperator.IsNotNull
                            newRow.Item("ConditionOperator") = "13"
                        Case ConditionOperator.IsEmpty
                            newRow.Item("ConditionOperator") = "14"
                        Case ConditionOperator.NotIsEmpty
                            newRow.Item("ConditionOperator") = "15"
                    End Select
                    newRow.Item("isEnabled") = c.Enabled
                    ' When FilterCondition is set, the rule's column key is what this column
                    ' receives.
                    If c.FilterCondition Is Nothing = False Then
                        newRow.Item("FilterCondition") = c.Column.Key
                    End If
                    newRow.Item("FormatStyle_Appearance") = c.FormatStyle.Appearance.ToString
                    ' Colours are stored as ARGB integers.
                    newRow.Item("FormatStyle_BackColor") = c.FormatStyle.BackColor.ToArgb
                    newRow.Item("FormatStyle_BackColorGradient") = c.FormatStyle.BackColorGradient.ToArgb
                    newRow.Item("FormatStyle_BackgroundGradientMode") = c.FormatStyle.BackgroundGradientMode
                    newRow.Item("FormatStyle_Blend") = c.FormatStyle.Blend
                    newRow.Item("FormatStyle_BlendGradient") = c.FormatStyle.BlendGradient
                    ' A failure reading the font leaves both font columns unset for this row and
                    ' does not stop the save.
                    Try
                        newRow.Item("FormatStyle_Font") = c.FormatStyle.Font.Name
                        newRow.Item("FormatStyle_FontSize") = c.FormatStyle.Font.Size
                    Catch ex As Exception

                    End Try

                    ' Empty and False are both stored as False, so only True survives as a
                    ' distinct value in each of the four font flags.
                    Select Case c.FormatStyle.FontBold
                        Case Janus.Windows.GridEX.TriState.Empty
                            newRow.Item("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.True
                            newRow.Item("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.False
                            newRow.Item("FormatStyle_FontBold") = False
                    End Select

                    Select Case c.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.Empty
                            newRow.Item("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.True
                            newRow.Item("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.False
                            newRow.Item("FormatStyle_FontItalic") = False
                    End Select

                    Select Case c.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.Empty
                            newRow.Item("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.True
                            newRow.Item("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.False
                            newRow.Item("FormatStyle_FontStrikeout") = False
                    End Select

                    Select Case c.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.Empty
                            newRow.Item("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.True
                            newRow.Item("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.False
                            newRow.Item("FormatStyle_FontUnderline") = False
                    End Select

                    newRow.Item("FormatStyle_ForeColor") = c.FormatStyle.ForeColor.ToArgb
                    newRow.Item("FormatStyle_Key") = c.FormatStyle.Key
                    newRow.Item("Key") = c.Key
                    ' The TargetColumn column stays unset for rules that apply to all columns.
                    If c.TargetColumn Is Nothing = False AndAlso c.TargetColumn.Key IsNot String.Empty Then
                        newRow.Item("TargetColumn") = c.TargetColumn.Key
                    End If

                    ' The items are of different types.  
                    ' Convert each value to a string

                    newRow.Item("Value1") = CStr(c.Value1)
                    newRow.Item("Value2") = CStr(c.Value2)
                    '** Condition Fields
                    newRow.Item("FilterType") = c.FilterType
                    newRow.Item("FilterDateFrom") = c.FilterDateFrom
                    newRow.Item("FilterDateTo") = c.FilterDateTo
                    newRow.Item("FilterNumeric") = c.FilterNumeric
                    newRow.Item("FilterString") = c.FilterString

                    tbl.Rows.Add(newRow)
                Next
            End If

            ' Writing the schema along with the data keeps the column types with the saved rules.
            oDataSetRule.WriteXml(TableNameRule, XmlWriteMode.WriteSchema)

            'Save the color rules in the same folder where the work tasks color rules are saved
            If chkApplyToTaskList.Checked = True Then

                ' The preferences object is built from the user's Personal folder, the host's
                ' workgroup path and the current database name. Its xmlFileNameColorRules path
                ' receives an identical copy of the XML.
                Dim ptask_color As Preferences_TaskList
                ptask_color = New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.Views.TaskList\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString, String.Empty)

                oDataSetRule.WriteXml(ptask_color.xmlFileNameColorRules, XmlWriteMode.WriteSchema)

            End If

        Catch ex As Exception
            ' Logs and rethrows, so the caller can report the failure.
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveColrRuleTable")
            Throw
        End Try
    End Sub

#End Region

#Region "Add/Remove Event Handlers"

    ' Always use AddHandlers and RemoveHandlers on all of the following controls

    Private Sub Addhandlers()
        ' we must remove the handlers before adding them back. 
        'If the underlying objects are changed, the changes must be ignored while we are loading the grid data.

        Removehandlers()
        ' Must list the same controls and handlers as Removehandlers, one for one.
        ' cmbConditionBoolean and chkApplyToTaskList are wired with Handles and are not in either
        ' list, so they stay attached while a rule loads.
        AddHandler txtName.TextChanged, AddressOf txtName_TextChanged
        AddHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        AddHandler cmbFields.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        AddHandler cmbItemBkgStyle.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        AddHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged
        AddHandler btnTextColor.Click, AddressOf TextColorClick
        AddHandler lblTextColor.Click, AddressOf TextColorClick
        AddHandler lblBkgColor1.Click, AddressOf BackColorClick
        AddHandler lblBkgColorTop.Click, AddressOf BackColorClick
        AddHandler btnBkgColor1.Click, AddressOf BackColorClick
        AddHandler lblBkgColor2.Click, AddressOf BackColor2Click
        AddHandler btnBkgColor2.Click, AddressOf BackColor2Click
        AddHandler btnRowsFont.Click, AddressOf btnRowsFont_Click
        AddHandler cmbFieldsSelect.SelectedIndexChanged, AddressOf cmbFieldsSelect_SelectedIndexChanged
        AddHandler chkColumnsAll.CheckedChanged, AddressOf chkColumnsAll_CheckedChanged
        AddHandler radDateRange.CheckedChanged, AddressOf radDateRange_CheckedChanged
        AddHandler radValue.CheckedChanged, AddressOf radValue_CheckedChanged
        AddHandler txtDateTo.TextChanged, AddressOf txtDateTo_TextChanged
        AddHandler txtValue1.TextChanged, AddressOf txtValue1_TextChanged
        AddHandler TxtValue2.TextChanged, AddressOf TxtValue2_TextChanged
        AddHandler lblRowsFont.Click, AddressOf lblRowsFont_Click

    End Sub
    ''' <summary>
    ''' RemoveHandler for a handler that is not attached does nothing, so this is safe to call at
    ''' any time. Calling it first in Addhandlers means each handler is attached exactly once.
    ''' </summary>
    Private Sub Removehandlers()
        'Get rid of the change event handlers on the form.
        RemoveHandler txtName.TextChanged, AddressOf txtName_TextChanged
        RemoveHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        RemoveHandler cmbFields.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        RemoveHandler cmbItemBkgStyle.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        RemoveHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged
        RemoveHandler btnTextColor.Click, AddressOf TextColorClick
        RemoveHandler lblTextColor.Click, AddressOf TextColorClick
        RemoveHandler lblBkgColor1.Click, AddressOf BackColorClick
        RemoveHandler lblBkgColorTop.Click, AddressOf BackColorClick
        RemoveHandler btnBkgColor1.Click, AddressOf BackColorClick
        RemoveHandler lblBkgColor2.Click, AddressOf BackColor2Click
        RemoveHandler btnBkgColor2.Click, AddressOf BackColor2Click
        RemoveHandler btnRowsFont.Click, AddressOf btnRowsFont_Click
        RemoveHandler cmbFieldsSelect.SelectedIndexChanged, AddressOf cmbFieldsSelect_SelectedIndexChanged
        RemoveHandler chkColumnsAll.CheckedChanged, AddressOf chkColumnsAll_CheckedChanged
        RemoveHandler radDateRange.CheckedChanged, AddressOf radDateRange_CheckedChanged
        RemoveHandler radValue.CheckedChanged, AddressOf radValue_CheckedChanged
        RemoveHandler txtDateTo.TextChanged, AddressOf txtDateTo_TextChanged
        RemoveHandler txtValue1.TextChanged, AddressOf txtValue1_TextChanged
        RemoveHandler TxtValue2.TextChanged, AddressOf TxtValue2_TextChanged
        RemoveHandler lblRowsFont.Click, AddressOf lblRowsFont_Click
    End Sub

#End Region

#Region "Enum Information"

    ''' <summary>
    ''' Adds every value of the enum as a boxed enum, so SelectedItem can be cast straight back to
    ''' the enum type. Items are appended without clearing what the combo already holds.
    ''' </summary>
    Private Sub PopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As Type)
        Try

            Dim o As Object
            Dim a As Array = [Enum].GetValues(enumType)
            For Each o In a
                combo.Items.Add(o)
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateEnumCombo")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the editor's combos from mTable. cmbFields lists the columns shown in the field
    ''' chooser, sorted by name; cmbFieldsSelect lists the visible columns in their on-screen order.
    ''' Each entry wraps a column with its friendly name, so SelectedValue is the column and the
    ''' text is the name. The three enum combos list every operator, gradient mode and appearance.
    ''' </summary>
    Private Sub PopulateCombos()

        Try

            'GridEXColumn
            Dim c As GridEXColumn
            Dim cColumnCaptionSort As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)

            'Populate the field list
            Dim arraySorted As New ArrayList
            For Each c In mTable.Columns
                If c.ShowInFieldChooser Then arraySorted.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(c, Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(c, "Prefix", Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity.ToString)))
            Next
            'Sort the array
            Dim compareCI As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            ' Uses the invariant culture with string sort, so the order does not depend on the
            ' user's locale.
            Dim mySorter As New Gallanex.Common.GridEx.Sorting.ColumnNameSort(compareCI, System.Globalization.CompareOptions.StringSort)
            arraySorted.Sort(mySorter)

            cmbFields.DataSource = arraySorted
            cmbFields.ValueMember = "Value"
            cmbFields.DisplayMember = "Name"


            'The colour selector only shows columns that are visible in the grid
            Dim arrayList_Visible As New ArrayList
            ' GetColumnInPosition walks the columns in display order, so the target column list
            ' matches the grid's column order.
            For z As Integer = 0 To mTable.Columns.Count - 1
                c = mTable.Columns.GetColumnInPosition(z)
                If c.Visible = True Then arrayList_Visible.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(c, Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(c, "Prefix", Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity.ToString)))
            Next
            'cmbFieldsSelect
            cmbFieldsSelect.DataSource = arrayList_Visible
            cmbFieldsSelect.ValueMember = "Value"
            cmbFieldsSelect.DisplayMember = "Name"

            ' Each enum combo has its own Try, so a failure in one is logged and the others are
            ' still filled.
            Try
                PopulateEnumCombo(cmbCondition, (New ConditionOperator).GetType)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "frmRules2:PopulateCombos:cmbCondition")
            End Try
            Try
                PopulateEnumCombo(cmbItemBkgStyle, (New BackgroundGradientMode).GetType)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "frmRules2:PopulateCombos:cmbItemBkgStyle")
            End Try
            Try
                PopulateEnumCombo(cmbAppearence, (New Janus.Windows.GridEX.Appearance).GetType)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "frmRules2:PopulateCombos:cmbAppearence")
            End Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmRules2:PopulateCombos")
        End Try
    End Sub

#End Region

#Region "Setting Dialog Options"

    Private Function GetConditionValues() As Boolean
        Try
            Return True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetConditionValues")
        End Try
    End Function

    ''' <summary>
    ''' Paints a label as a solid colour swatch by setting both its back and fore colour. An empty
    ''' colour shows as white with gray text instead.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As System.Drawing.Color)
        Try
            If color.IsEmpty Then
                label.BackColor = System.Drawing.Color.White
                label.ForeColor = System.Drawing.Color.Gray
            Else
                'ugly hack to correct what appears to be a Janus bug.  Remove when bug is confirmed to be fixed.
                If color.Name = "0" Then color = System.Drawing.Color.Black
                label.BackColor = color
                label.ForeColor = color
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetColorToLabel")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the criteria inputs by mode: 1 enables the date box and its labels, 2 enables
    ''' txtValue1, and 3 or any other value leaves both disabled. The two radio buttons are always
    ''' enabled, and groupConditionCriteria is enabled for 1 to 3 and never disabled here.
    ''' </summary>
    Private Sub SetRuleConditionOptions(ByVal Condition As Integer)
        Try
            Dim enableCurrentDate As Boolean = False
            Dim enableCurrentValue As Boolean = False
            Dim enableCurrentNull As Boolean = False

            Select Case Condition
                Case 1
                    enableCurrentDate = True
                    groupConditionCriteria.Enabled = True
                Case 2
                    enableCurrentValue = True
                    groupConditionCriteria.Enabled = True
                Case 3
                    enableCurrentNull = True
                    groupConditionCriteria.Enabled = True
                Case Else
            End Select

            lblCurrentDate.Enabled = enableCurrentDate
            lblFuture.Enabled = enableCurrentDate
            txtDateTo.Enabled = enableCurrentDate
            txtValue1.Enabled = enableCurrentValue
            radDateRange.Enabled = True
            radValue.Enabled = True

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetRuleConditionOptions")
        End Try
    End Sub

    ''' <summary>
    ''' "BOOLEAN" swaps the operator combo for the three-way boolean list and disables all value and
    ''' date inputs. Any other string restores the operator combo and enables every value and date
    ''' input.
    ''' </summary>
    Private Sub EnableConditions(ByVal FieldType As String)
        Select Case FieldType
            Case "BOOLEAN"
                cmbConditionBoolean.Visible = True
                cmbConditionBoolean.Enabled = True
                cmbCondition.Visible = False
                cmbCondition.Visible = False

                radDateRange.Enabled = False
                radValue.Enabled = False
                txtValue1.Enabled = False
                TxtValue2.Enabled = False
                txtDateTo.Enabled = False
                lblCurrentDate.Enabled = False
                lblFuture.Enabled = False
            Case Else
                cmbConditionBoolean.Visible = False
                cmbConditionBoolean.Enabled = False
                cmbCondition.Visible = True
                cmbCondition.Enabled = True

                radDateRange.Enabled = True
                radValue.Enabled = True
                txtValue1.Enabled = True
                TxtValue2.Enabled = True
                txtDateTo.Enabled = True
                lblCurrentDate.Enabled = True
                lblFuture.Enabled = True
        End Select
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Sets each rule row's check box from the rule's Enabled flag.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try

            If e.Row.RowType = RowType.Record Then
                Dim r As Janus.Windows.GridEX.GridEXFormatCondition
                r = e.Row.DataRow
                e.Row.IsChecked = r.Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the row's check box back into the rule's Enabled flag when the grid commits the
    ''' record.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Try
            Dim row As Janus.Windows.GridEX.GridEXRow
            row = jsgConditions.GetRow
            Dim r As Janus.Windows.GridEX.GridEXFormatCondition
            r = row.DataRow
            r.Enabled = row.IsChecked
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the rule being edited first, and loads the newly selected row only if that save
    ''' succeeds. After a failed save, the controls still show the old rule and _CurrentColorRule
    ''' still points to it. uiBtnRemove is then enabled or disabled to match whether a row is
    ''' selected.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If SaveColorRule(_CurrentColorRule) Then
                If jsgConditions.GetRow IsNot Nothing Then LoadColorRule(jsgConditions.GetRow.DataRow)
            End If
            '**************************************************************
            'Only enable Remove if a rule is seletced
            '**************************************************************
            If jsgConditions.GetRow Is Nothing Then
                uiBtnRemove.Enabled = False
            Else
                uiBtnRemove.Enabled = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Gives each list row the rule's own format style, so the list previews how each rule looks.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow
        Try
            If e.Row.RowType = RowType.Record Then
                Dim cColors As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
                cColors = e.Row.DataRow
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(cColors.FormatStyle)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' A click on the selector (check box) column toggles Enabled on the loaded rule and marks the
    ''' form dirty, so the change is saved with the next save.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles jsgConditions.CellValueChanged
        If e.Column.ActAsSelector Then
            _CurrentColorRule.Enabled = Me.jsgConditions.GetRow.IsChecked
            Me.IsDirty = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves any pending edits first, then asks for confirmation, with No as the default button.
    ''' AllowDelete is turned on only for this removal and turned back off on both answers. IsDirty
    ''' is cleared before the table is rewritten, so the next SaveColorRule on the removed rule does
    ''' nothing.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Dim ans As Windows.Forms.DialogResult
        Try

            If SaveColorRule(_CurrentColorRule) Then

                Me.jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                If Not jsgConditions.GetRow Is Nothing Then

                    Dim strMessage As String
                    ' DataRow is typed Object, so .key is resolved at run time on the bound rule.
                    strMessage = "Remove the color rule named: '" + jsgConditions.GetRow.DataRow.key + "' ?"
                    ans = MessageBox.Show(strMessage, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                    If ans = Windows.Forms.DialogResult.Yes Then

                        Me.jsgConditions.Delete()
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                        IsDirty = False
                        Me.SaveColorRuleTable()
                    Else
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                    End If
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' A successful save leaves IsDirty False; a failed one keeps it True, so the Save button stays
    ''' enabled.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        'saves it when save is clicked
        Me.IsDirty = Not SaveColorRule(_CurrentColorRule)
    End Sub

    ''' <summary>
    ''' The form closes whether or not the save succeeds; a failed save only shows its message.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnClose.Click
        'saves it when close is clicked
        SaveColorRule(_CurrentColorRule)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the current rule, then appends a rule with key "Untitled", Black passed to its
    ''' constructor, and the source grid's column at index 1 as its column. Refetch and selecting
    ''' the last row raise SelectionChanged, which loads the new rule. IsDirty is then set, so the
    ''' untouched new rule is still written by the next save. m_Grid must be set and have at least
    ''' two columns.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            If SaveColorRule(_CurrentColorRule) Then

                Dim aFirstColumn As GridEXColumn
                Dim NewCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(System.Drawing.Color.Black)
                aFirstColumn = m_Grid.RootTable.Columns.Item(1)
                NewCondition.Column = aFirstColumn
                NewCondition.Key = "Untitled"
                AryConditions.Add(NewCondition)

                jsgConditions.Refetch()
                jsgConditions.Row = jsgConditions.RecordCount - 1
                jsgConditions.Focus()

                txtName.Focus()
                Me.IsDirty = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' twoValues and the visibility of TxtValue2 change in ShowValueBoxes, from here and from
    ''' LoadColorRule, which sets cmbCondition with this handler detached.
    ''' </summary>
    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' SelectedItem can be Nothing, for example after cmbFields' handler clears it, and
            ' then the value boxes are left as they are.
            If cmbCondition.SelectedItem IsNot Nothing Then
                ShowValueBoxes(CType(cmbCondition.SelectedItem, ConditionOperator))
            End If
            Me.IsDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmbCondition_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the second value box for Between and NotBetween, and sets twoValues, for the chosen
    ''' operator: from cmbCondition's handler and from LoadColorRule.
    ''' </summary>
    Private Sub ShowValueBoxes(ByVal Condition As ConditionOperator)
        Select Case Condition
            Case ConditionOperator.Between, ConditionOperator.NotBetween
                TxtValue2.Visible = True
                ' 84 is half of 168, so the two value boxes share the width that a single box
                ' uses.
                txtValue1.Width = 84
                twoValues = True
            Case Else
                TxtValue2.Visible = False
                txtValue1.Width = 168
                twoValues = False
        End Select
    End Sub

    ''' <summary>
    ''' Switches the condition controls between boolean and ordinary mode to match the chosen
    ''' column's data type. Clearing the field also clears the operator. The flag and the button are
    ''' set directly, with the same effect as the IsDirty setter.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Disabled the conditon unless a field is selected
            If cmbFields.SelectedItem IsNot Nothing Then
                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If
            Else
                cmbCondition.SelectedItem = Nothing
            End If

            Me.uiBtnSave.Enabled = True
            _isDirty = True

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' This handler is wired with Handles, so it also fires when LoadColorRule selects a boolean
    ''' condition.
    ''' </summary>
    Private Sub cmbConditionBoolean_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbConditionBoolean.SelectedIndexChanged
        Me.uiBtnSave.Enabled = True
        _isDirty = True
    End Sub

    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.IsDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmbItemBkgStyle_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmbAppearence_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.IsDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "txtName_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the colour dialog at the rule's text colour, or at white when none is set. On OK the
    ''' colour goes straight into the rule's FormatStyle and both previews are updated. IsDirty is
    ''' set even if the dialog is cancelled.
    ''' </summary>
    Private Sub TextColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If _CurrentColorRule.FormatStyle.ForeColor.IsEmpty Then
                cldStyle.Color = System.Drawing.Color.White
            Else
                cldStyle.Color = _CurrentColorRule.FormatStyle.ForeColor
            End If

            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.ForeColor = (cldStyle.Color)
                lblRowsFont.ForeColor = CType(cldStyle.Color, System.Drawing.Color)
                SetColorToLabel(lblTextColor, _CurrentColorRule.FormatStyle.ForeColor)
            End If

            IsDirty = True

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "TextColorClick")
        End Try
    End Sub

    ''' <summary>
    ''' The new back colour is shown on both back colour swatches, lblBkgColor1 and lblBkgColorTop.
    ''' </summary>
    Private Sub BackColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColor
            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColor = cldStyle.Color
                SetColorToLabel(lblBkgColor1, _CurrentColorRule.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColorTop, _CurrentColorRule.FormatStyle.BackColor)
            End If

            IsDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BackColorClick")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as BackColorClick, but for the gradient's second colour.
    ''' </summary>
    Private Sub BackColor2Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColorGradient

            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColorGradient = cldStyle.Color
                SetColorToLabel(lblBkgColor2, _CurrentColorRule.FormatStyle.BackColorGradient)
            End If
            IsDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BackColor2Click")
        End Try
    End Sub

    ''' <summary>
    ''' The rule's font keeps only the name and size, and bold, italic, strikeout and underline go
    ''' into the four TriState flags. For a 10 pt bold italic choice, Font is the plain 10 pt face,
    ''' FontBold and FontItalic are True, and the other two flags are False. LoadColorRule and
    ''' SaveColorRuleTable read the style back from these flags.
    ''' </summary>
    Private Sub btnRowsFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            FontDialog1.Font = lblRowsFont.Font
            FontDialog1.ShowColor = False
            If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                lblRowsFont.Font = FontDialog1.Font
                lblRowsFont.Font = FontDialog1.Font
                lblRowsFont.Text = FontDialog1.Font.Size.ToString & " pt. " & FontDialog1.Font.Name

                _CurrentColorRule.FormatStyle.Font = FontDialog1.Font
                _CurrentColorRule.FormatStyle.Font = New Font(FontDialog1.Font.Name, FontDialog1.Font.Size)
                _CurrentColorRule.FormatStyle.FontSize = FontDialog1.Font.Size
                _CurrentColorRule.FormatStyle.FontBold = CType(IIf(FontDialog1.Font.Bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontItalic = CType(IIf(FontDialog1.Font.Italic, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontStrikeout = CType(IIf(FontDialog1.Font.Strikeout, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontUnderline = CType(IIf(FontDialog1.Font.Underline, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)

                IsDirty = True
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnRowsFont_Click")
        End Try
    End Sub

    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.IsDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cmbFieldsSelect_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Ticking "all columns" disables the target column picker; SaveColorRule then stores no target
    ''' column.
    ''' </summary>
    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If chkColumnsAll.CheckState = CheckState.Unchecked Then
                cmbFieldsSelect.Enabled = True
            Else
                cmbFieldsSelect.Enabled = False
            End If

            IsDirty = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkColumnsAll_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Neither radio handler tests Checked, so each runs both when its button is checked and when
    ''' it is unchecked.
    ''' </summary>
    Private Sub radDateRange_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetRuleConditionOptions(1)
        Me.IsDirty = True
    End Sub

    Private Sub radValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetRuleConditionOptions(2)
        Me.IsDirty = True
    End Sub

    ''' <summary>
    ''' Each of these text handlers only marks the rule dirty; the text is parsed in SaveColorRule.
    ''' </summary>
    Private Sub txtDateTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.IsDirty = True
    End Sub

    Private Sub txtValue1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.IsDirty = True
    End Sub


    Private Sub TxtValue2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.IsDirty = True
    End Sub

    ''' <summary>
    ''' A click on the font preview also marks the rule dirty, even without a font change.
    ''' </summary>
    Private Sub lblRowsFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.IsDirty = True
    End Sub

    ''' <summary>
    ''' Wired with Handles, so it stays attached while a rule loads. The box's state decides whether
    ''' SaveColorRuleTable also writes the task-list copy.
    ''' </summary>
    Private Sub chkApplyToTaskList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyToTaskList.CheckedChanged
        Me.IsDirty = True
    End Sub

#End Region


End Class
