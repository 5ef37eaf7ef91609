' Lets the user edit a list of grid color rules, each a myGridEXFormatCondition held in
' AryConditions, in a modal dialog opened through ShowDialog(table). The caller sets
' AryConditions, oGrid, oDataSetRule, TableNameRule and optionally CurrentRow and FirstRow before
' opening it. The jsgConditions grid is bound to that list. Selecting a row first saves the rule
' being edited (_CurrentColorRule) through SaveColorRule, then copies the newly selected rule into
' the editor controls with LoadColorRule. Control changes set IsDirty only while Addhandlers has
' attached the handlers. SaveColorRule writes controls back only when dirty, and
' SaveColorRuleTable then rewrites the whole first DataTable of oDataSetRule from the list and
' writes it to the TableNameRule file as XML with schema.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Janus.Windows.GridEX
Imports System.Globalization


Partial Public Class frmColorRulesGeneric

    'jsg = Janus Simple Grid
    Private mTable As Janus.Windows.GridEX.GridEXTable
    ''' <summary>
    ''' Rule list the grid is bound to; uiBtnAdd appends to it and grid deletes remove from it, and
    ''' every item is cast to myGridEXFormatCondition.
    ''' </summary>
    Private m_AryConditions As ArrayList
    ''' <summary>
    ''' Used only by uiBtnAdd_Click to pick the default criteria column of a new rule, so it must be
    ''' set before Add is pressed.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Its Tables(0) is cleared and refilled on every save, so that table must have every column
    ''' name SaveColorRuleTable writes.
    ''' </summary>
    Private m_DataSetRule As DataSet
    ''' <summary>
    ''' File path passed to WriteXml; each save overwrites that file.
    ''' </summary>
    Private m_TableNameRule As String = String.Empty

    ''' <summary>
    ''' This is set by cmbCondition_SelectedIndexChanged and LoadColorRule. SaveColorRule reads it to decide
    ''' whether Value2 is converted.
    ''' </summary>
    Dim twoValues As Boolean

#Region " variables for color rules to be used in updating its varibles "
    ''' <summary>
    ''' Rule currently shown in the editor. It stays Nothing until the first LoadColorRule, and
    ''' SaveColorRule treats Nothing as nothing to save.
    ''' </summary>
    Private _CurrentColorRule As myGridEXFormatCondition
    ''' <summary>
    ''' Row index to select when the dialog opens; -1 leaves the grid position alone.
    ''' </summary>
    Private m_CurrentRow As Int32 = 0
    ''' <summary>
    ''' Grid row to scroll to the top when the dialog opens; 0 leaves the scroll position alone.
    ''' </summary>
    Private m_FirstRow As Int32 = 0
    ''' <summary>
    ''' True once any editor control has changed since the last load or save; SaveColorRule skips
    ''' all writing while it is False.
    ''' </summary>
    Private _isDirty As Boolean = False
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Public Properties "

    ''' <summary>
    ''' The setter keeps the Save button's enabled state equal to the flag, so use the property
    ''' rather than the field where the button must follow.
    ''' </summary>
    Friend Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            Me.uiBtnSave.Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before ShowDialog(table), which binds the grid to it.
    ''' </summary>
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

    Public Property CurrentRow() As Int32
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal Value As Int32)
            m_CurrentRow = Value
        End Set
    End Property

    Public Property FirstRow() As Int32
        Get
            Return m_FirstRow
        End Get
        Set(ByVal Value As Int32)
            m_FirstRow = Value
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Combos are filled before the grid is bound so that the first LoadColorRule can find column
    ''' items to select.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal table As Janus.Windows.GridEX.GridEXTable)
        Try
            mTable = table
            Me.PopulateCombos()

            Me.jsgConditions.SetDataBinding(Me.AryConditions, "")

            ' This positioning happens before SelectionChanged is attached, so it never triggers a
            ' save or load.
            Me.jsgConditions.Row = -3

            ' Attached here rather than with Handles so the row changes below, unlike the one
            ' above, do fire it and load the restored row's rule into the editor.
            AddHandler Me.jsgConditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged
            ' Errors while restoring position are swallowed so the dialog still opens.
            Try
                If Me.CurrentRow <> -1 Then
                    ' Guards the index: with RowCount 3, CurrentRow 3 is skipped while CurrentRow
                    ' 2 selects the last row.
                    If Me.jsgConditions.RowCount > Me.CurrentRow Then Me.jsgConditions.Row = Me.CurrentRow
                End If

                If Me.FirstRow <> 0 Then
                    Me.jsgConditions.FirstRow = Me.FirstRow
                End If
            Catch ex As Exception

            End Try

            ' Calls the base parameterless ShowDialog, which blocks until the form closes.
            ShowDialog()

        Catch ex As ArgumentException
            Utilities.LogError.Write(ex, "frmRules2:ShowFormatConditionsForm")
        End Try
    End Sub


#End Region


#Region " Private Methods "

#Region " Color Rules "

    ''' <summary>
    ''' Copies one rule into the editor controls. Handlers are detached first so that setting
    ''' control values does not mark the form dirty, and they are attached again only at the end.
    ''' </summary>
    Private Sub LoadColorRule(ByVal cColorRule As myGridEXFormatCondition)
        Try
            Removehandlers()
            pnlConditionCriteria.Enabled = True
            pnlConditionRuleName.Enabled = True
            pnlConditionColor.Enabled = True

            Me.txtName.Text = cColorRule.Key

            'COLUMN CRITERIA

            If cColorRule.Column Is Nothing Then
                Me.cmbFields.SelectedIndex = -1
            Else
                ' Items are matched on the ObjectNamed.Value reference to the column. The loop
                ' does not stop early, so the last match wins, and with no match the previous
                ' selection stays.
                For Each obj As Object In Me.cmbFields.Items
                    If DirectCast(obj, ObjectNamed).Value Is cColorRule.Column Then
                        Me.cmbFields.SelectedItem = obj
                    End If
                Next
            End If

            'COLUMN TO ROW TO COLOR     
            If cColorRule.TargetColumn Is Nothing Then
                Me.cmbFieldsSelect.SelectedIndex = -1
                Me.chkColumnsAll.CheckState = CheckState.Checked
                Me.cmbFieldsSelect.Enabled = False
            Else
                ' Works because PopulateCombos set ValueMember to "Value", the GridEXColumn
                ' itself.
                Me.cmbFieldsSelect.SelectedValue = cColorRule.TargetColumn
                Me.chkColumnsAll.CheckState = CheckState.Unchecked
                Me.cmbFieldsSelect.Enabled = True
            End If

            'CONDITION
            Me.cmbCondition.SelectedItem = cColorRule.ConditionOperator
            ' Computed here as well because the cmbCondition handler is detached during load and
            ' cannot set it.
            twoValues = (cColorRule.ConditionOperator = ConditionOperator.Between OrElse cColorRule.ConditionOperator = ConditionOperator.NotBetween)
            Me.TxtValue2.Visible = twoValues
            ' Two-value operators halve the first box from 168 to 84 so both value boxes fit in
            ' the same space.
            If twoValues Then Me.txtValue1.Width = 84 Else Me.txtValue1.Width = 168

            'APPEARANCE Background
            For Each objField As Object In Me.cmbItemBkgStyle.Items
                Dim currComboField As String = ""
            Next
            ' Selecting by the enum value works because PopulateEnumCombo filled the combo with
            ' boxed values of that enum.
            Me.cmbItemBkgStyle.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode

            'APPEARENCE Formating
            Me.cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance
            ' These texts are replaced below according to the rule's FilterType.
            Me.txtValue1.Text = CType(cColorRule.Value1, String)
            Me.TxtValue2.Text = CType(cColorRule.Value2, String)

            'COLORS 
            SetColorToLabel(lblTextColor, cColorRule.FormatStyle.ForeColor)
            SetColorToLabel(lblBkgColor1, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColor2, cColorRule.FormatStyle.BackColorGradient)

            'FONT
            Dim fontStyleToShow As FontStyle = FontStyle.Regular
            ' Builds a flag set from the four TriState properties; for example bold and italic
            ' True give Bold Or Italic, while Empty is treated like False.
            If cColorRule.FormatStyle.FontBold = TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
            If cColorRule.FormatStyle.FontItalic = TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
            If cColorRule.FormatStyle.FontStrikeout = TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
            If cColorRule.FormatStyle.FontUnderline = TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
            ' The label previews the rule's font with its style flags, and its text shows the size
            ' followed by " pt. " and the font name.
            Me.lblRowsFont.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, fontStyleToShow)
            Me.lblRowsFont.Text = cColorRule.FormatStyle.Font.Size.ToString & " pt. " & cColorRule.FormatStyle.Font.Name

            ''RADIO BUTTONS
            Dim filterType As String = cColorRule.FilterType
            ' Date rules show DateTo and clear both value boxes.
            If filterType = "DATE" Then
                Me.SetRuleConditionOptions(1)
                Me.radDateRange.Checked = True
                Me.txtDateTo.Text = cColorRule.FilterDateTo
                Me.txtValue1.Text = ""
                Me.TxtValue2.Text = ""
            ElseIf filterType = "BOOLEAN" Then
                Me.SetRuleConditionOptions(2)
                Me.EnableConditions("BOOLEAN")
                Me.cmbConditionBoolean.Text = CType(cColorRule.Value1, String)
                Me.txtDateTo.Text = ""
                Me.txtValue1.Text = cColorRule.Value1
                Me.TxtValue2.Text = cColorRule.Value1
            Else
                Me.SetRuleConditionOptions(2)
                Me.radValue.Checked = True
                Me.txtDateTo.Text = ""
                Me.txtValue1.Text = cColorRule.Value1
                Me.TxtValue2.Text = cColorRule.Value2
            End If

            ' For non-boolean rules, EnableConditions("STRING") then enables every value and date
            ' input, including any that SetRuleConditionOptions just disabled.
            If cColorRule.FilterType.ToUpper = "BOOLEAN" Then
                EnableConditions("BOOLEAN")
            Else
                EnableConditions("STRING")
            End If

            ' Assigned only after every control is set, so SaveColorRule writes to this rule from
            ' the next save on.
            _CurrentColorRule = cColorRule
            Addhandlers()
        Catch ex As Exception
            LogError.Write(ex, "LoadColorRule")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the editor controls into cColor and persists the list. Returning False tells each
    ''' caller (selection change, Add, Remove, Save) to stop. It returns True when cColor is Nothing
    ''' or nothing has changed.
    ''' </summary>
    Private Function SaveColorRule(ByVal cColor As myGridEXFormatCondition) As Boolean

        Try
            If Not cColor Is Nothing Then

                ' A clean editor returns True without touching cColor.
                If IsDirty Then
                    cColor.Key = Me.txtName.Text

                    'CRITERIA
                    cColor.Column = CType(Me.cmbFields.SelectedValue, GridEXColumn)
                    ' Boolean columns are recognised by their type name, "Boolean" uppercased.
                    ' With no field selected this line throws, and the catch below reports the
                    ' rule as not saved.
                    If CType(Me.cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                        cColor.FilterType = "BOOLEAN"
                        ' The choice text is stored in both values. The operator comes from the
                        ' text, for example "IsNot TRUE" gives NotEqual, and any other text leaves
                        ' the operator unchanged.
                        cColor.Value1 = Me.cmbConditionBoolean.Text
                        cColor.Value2 = Me.cmbConditionBoolean.Text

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
                                cColor.ConditionOperator = ConditionOperator.IsEmpty
                            Case "IsNot NULL"
                                cColor.ConditionOperator = ConditionOperator.NotIsEmpty
                        End Select

                    Else
                        ' Values are converted only in value mode; in date mode Value1 and Value2
                        ' keep whatever they held.
                        If Me.radValue.Checked Then
                            Dim oTemp As Object
                            Try
                                ' Converts the trimmed text to the column's type, so "12.5" on a
                                ' Decimal column becomes 12.5 while "abc" on an Int32 column
                                ' throws. Key and Column have already been written into cColor
                                ' when this fails.
                                oTemp = Convert.ChangeType(Me.txtValue1.Text.Trim, DirectCast(cColor.Column, GridEXColumn).Type)
                                cColor.Value1 = oTemp
                            Catch
                                MessageBox.Show("Value 1 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.txtValue1.Focus()
                                Me.txtValue1.SelectionStart = txtValue1.Text.Length
                                Me.txtValue1.ScrollToCaret()
                                Return False
                            End Try

                            If twoValues Then
                                Try
                                    oTemp = Convert.ChangeType(Me.TxtValue2.Text.Trim, DirectCast(cColor.Column, GridEXColumn).Type)
                                    cColor.Value2 = oTemp
                                Catch
                                    MessageBox.Show("Value 2 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Me.TxtValue2.SelectionStart = 0
                                    Me.TxtValue2.ScrollToCaret()
                                    Return False
                                End Try
                            Else
                                ' Single-value operators clear Value2.
                                cColor.Value2 = Nothing
                            End If
                        End If

                        'CONDITION
                        cColor.ConditionOperator = CType(Me.cmbCondition.SelectedItem, ConditionOperator)

                        If Me.radDateRange.Checked Then
                            cColor.FilterType = "DATE"
                        ElseIf Me.radValue.Checked Then
                            cColor.FilterType = "VALUE"
                        End If
                        ' Val reads the leading number of the text, so "30" gives 30, "12abc"
                        ' gives 12 and an empty box gives 0.
                        cColor.FilterDateTo = Val(Me.txtDateTo.Text)
                    End If

                    ' The unchecked "all columns" box stores the chosen target column. The checked
                    ' box stores Nothing, which LoadColorRule reads back as checked.
                    If Me.chkColumnsAll.CheckState = CheckState.Unchecked Then     'Columns - check "all columns"
                        'COLUMN TO ROW TO COLOR 
                        cColor.TargetColumn = CType(Me.cmbFieldsSelect.SelectedValue, GridEXColumn)
                    Else
                        cColor.TargetColumn = Nothing
                    End If

                    'APPEARANCE Background
                    cColor.FormatStyle.BackgroundGradientMode = CType(Me.cmbItemBkgStyle.SelectedItem, BackgroundGradientMode)

                    'APPEARENCE Formating
                    cColor.FormatStyle.Appearance = CType(Me.cmbAppearence.SelectedItem, Appearance)

                    ' Runs after the values are written, so in date mode it tests the Value1 the
                    ' rule already held.
                    If cColor.ConditionOperator = ConditionOperator.Contains AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim = String.Empty) Then
                        MessageBox.Show("Value field cannot be left empty when using 'Contains'. " & _
                                        "Please enter a value in this field or select 'IsNull' as the comparison.", _
                                        "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.txtValue1.Focus()
                        Return False
                    End If


                    ' Rewrites every rule in the list, not just this one.
                    Me.SaveColorRuleTable()
                    ' Clears the flag and, through the property, disables Save.
                    Me.IsDirty = False

                    ' Refresh makes FormattingRow re-apply the edited style to the rule rows.
                    Me.jsgConditions.Refresh()
                End If
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears Tables(0) and adds one row per rule in list order, then writes the whole DataSet with
    ''' its schema to TableNameRule. Errors are logged and rethrown so that SaveColorRule can report
    ''' the failure.
    ''' </summary>
    Private Sub SaveColorRuleTable()
        Dim dr As DataRow

        Try
            Dim dt As DataTable = Me.oDataSetRule.Tables(0)
            ' Clearing first stops rows from being duplicated across repeated saves.
            dt.Clear()
            ' With no list, the emptied table is still written to the file.
            If Not AryConditions Is Nothing Then
                Dim cColor As myGridEXFormatCondition
                For Each cColor In Me.AryConditions
                    dr = dt.NewRow()
                    dr("AllowMerge") = cColor.AllowMerge
                    If Not cColor.Column Is Nothing Then
                        dr("Column2") = cColor.Column.Key
                    End If
                    ' The operator is stored as a text code from "0" to "15" in the order listed.
                    ' An operator outside this list leaves the column unset, so any reader must
                    ' map the codes back with the same table.
                    Select Case cColor.ConditionOperator
                        Case ConditionOperator.Equal
                            dr("ConditionOperator") = "0"
                        Case ConditionOperator.NotEqual
                            dr("ConditionOperator") = "1"
                        Case ConditionOperator.GreaterThan
                            dr("ConditionOperator") = "2"
                        Case ConditionOperator.GreaterThanOrEqualTo
                            dr("ConditionOperator") = "3"
                        Case ConditionOperator.LessThan
                            dr("ConditionOperator") = "4"
                        Case ConditionOperator.LessThanOrEqualTo
                            dr("ConditionOperator") = "5"
                        Case ConditionOperator.Between
                            dr("ConditionOperator") = "6"
                        Case ConditionOperator.NotBetween
                            dr("ConditionOperator") = "7"
                        Case ConditionOperator.Contains
                            dr("ConditionOperator") = "8"
                        Case ConditionOperator.NotContains
                            dr("ConditionOperator") = "9"
                        Case ConditionOperator.BeginsWith
                            dr("ConditionOperator") = "10"
                        Case ConditionOperator.EndsWith
                            dr("ConditionOperator") = "11"
                        Case ConditionOperator.IsEmpty
                            dr("ConditionOperator") = "12"
                        Case ConditionOperator.NotIsEmpty
                            dr("ConditionOperator") = "13"
                        Case ConditionOperator.IsNull
                            dr("ConditionOperator") = "14"
                        Case ConditionOperator.NotIsNull
                            dr("ConditionOperator") = "15"
                    End Select

                    dr("isEnabled") = cColor.Enabled
                    If Not cColor.FilterCondition Is Nothing Then dr("FilterCondition") = cColor.Column.Key
                    dr("FormatStyle_Appearance") = cColor.FormatStyle.Appearance.ToString
                    ' Colors are stored as signed ARGB integers; for example opaque red, ARGB
                    ' FFFF0000, is stored as -65536.
                    dr("FormatStyle_BackColor") = cColor.FormatStyle.BackColor.ToArgb
                    dr("FormatStyle_BackColorGradient") = cColor.FormatStyle.BackColorGradient.ToArgb
                    dr("FormatStyle_BackgroundGradientMode") = cColor.FormatStyle.BackgroundGradientMode
                    dr("FormatStyle_Blend") = cColor.FormatStyle.Blend
                    dr("FormatStyle_BlendGradient") = cColor.FormatStyle.BlendGradient
                    ' A failure reading the font is swallowed so that the row is still saved
                    ' without font name and size.
                    Try
                        dr("FormatStyle_Font") = cColor.FormatStyle.Font.Name
                        dr("FormatStyle_FontSize") = cColor.FormatStyle.Font.Size
                    Catch ex As Exception

                    End Try

                    ' Empty and False are both stored as False, so a saved and reloaded style
                    ' cannot tell them apart.
                    Select Case cColor.FormatStyle.FontBold
                        Case TriState.Empty
                            dr("FormatStyle_FontBold") = False
                        Case TriState.True
                            dr("FormatStyle_FontBold") = True
                        Case TriState.False
                            dr("FormatStyle_FontBold") = False
                    End Select

                    Select Case cColor.FormatStyle.FontItalic
                        Case TriState.Empty
                            dr("FormatStyle_FontItalic") = False
                        Case TriState.True
                            dr("FormatStyle_FontItalic") = True
                        Case TriState.False
                            dr("FormatStyle_FontItalic") = False
                    End Select

                    Select Case cColor.FormatStyle.FontStrikeout
                        Case TriState.Empty
                            dr("FormatStyle_FontStrikeout") = False
                        Case TriState.True
                            dr("FormatStyle_FontStrikeout") = True
                        Case TriState.False
                            dr("FormatStyle_FontStrikeout") = False
                    End Select

                    Select Case cColor.FormatStyle.FontUnderline
                        Case TriState.Empty
                            dr("FormatStyle_FontUnderline") = False
                        Case TriState.True
                            dr("FormatStyle_FontUnderline") = True
                        Case TriState.False
                            dr("FormatStyle_FontUnderline") = False
                    End Select

                    dr("FormatStyle_ForeColor") = cColor.FormatStyle.ForeColor.ToArgb
                    dr("FormatStyle_Key") = cColor.FormatStyle.Key
                    dr("Key") = cColor.Key
                    If Not cColor.TargetColumn Is Nothing Then
                        If Not cColor.TargetColumn.Key Is String.Empty Then
                            dr("TargetColumn") = cColor.TargetColumn.Key
                        End If
                    End If
                    ' Values are stored as text whatever their converted type.
                    dr("Value1") = CType(cColor.Value1, String)
                    dr("Value2") = CType(cColor.Value2, String)

                    dr("FilterType") = cColor.FilterType
                    dr("FilterDateFrom") = cColor.FilterDateFrom
                    dr("FilterDateTo") = cColor.FilterDateTo
                    dr("FilterNumeric") = cColor.FilterNumeric
                    dr("FilterString") = cColor.FilterString

                    dt.Rows.Add(dr)
                Next

            End If
            ' Writing the schema along with the data keeps the column types in the file.
            Me.oDataSetRule.WriteXml(TableNameRule, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveColrRuleTable")
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Calling Removehandlers first makes repeated calls safe from double attachment, so each
    ''' handler runs once per event.
    ''' </summary>
    Private Sub Addhandlers()
        Removehandlers()

        AddHandler Me.txtName.TextChanged, AddressOf txtName_TextChanged

        AddHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        AddHandler cmbFields.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        AddHandler cmbItemBkgStyle.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        AddHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged

        AddHandler btnTextColor.Click, AddressOf TextColorClick
        AddHandler lblTextColor.Click, AddressOf TextColorClick
        AddHandler lblBkgColor1.Click, AddressOf BackColorClick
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
    ''' Detaches the same set of handlers that Addhandlers attaches; LoadColorRule uses it so that
    ''' setting controls in code does not mark the form dirty.
    ''' </summary>
    Private Sub Removehandlers()

        RemoveHandler txtName.TextChanged, AddressOf txtName_TextChanged

        RemoveHandler cmbCondition.SelectedIndexChanged, AddressOf cmbCondition_SelectedIndexChanged
        RemoveHandler cmbFields.SelectedIndexChanged, AddressOf cmbFields_SelectedIndexChanged
        RemoveHandler cmbItemBkgStyle.SelectedIndexChanged, AddressOf cmbItemBkgStyle_SelectedIndexChanged
        RemoveHandler cmbAppearence.SelectedIndexChanged, AddressOf cmbAppearence_SelectedIndexChanged

        RemoveHandler btnTextColor.Click, AddressOf TextColorClick
        RemoveHandler lblTextColor.Click, AddressOf TextColorClick
        RemoveHandler lblBkgColor1.Click, AddressOf BackColorClick
        RemoveHandler btnBkgColor1.Click, AddressOf BackColorClick

        RemoveHandler lblBkgColor2.Click, AddressOf BackColor2Click
        RemoveHandler btnBkgColor2.Click, AddressOf BackColor2Click
        RemoveHandler btnRowsFont.Click, AddressOf btnRowsFont_Click

        RemoveHandler cmbFieldsSelect.SelectedIndexChanged, AddressOf cmbFieldsSelect_SelectedIndexChanged
        RemoveHandler chkColumnsAll.CheckedChanged, AddressOf chkColumnsAll_CheckedChanged

        'radios 
        RemoveHandler radDateRange.CheckedChanged, AddressOf radDateRange_CheckedChanged
        RemoveHandler radValue.CheckedChanged, AddressOf radValue_CheckedChanged
        RemoveHandler txtDateTo.TextChanged, AddressOf txtDateTo_TextChanged
        RemoveHandler txtValue1.TextChanged, AddressOf txtValue1_TextChanged
        RemoveHandler TxtValue2.TextChanged, AddressOf TxtValue2_TextChanged
        RemoveHandler lblRowsFont.Click, AddressOf lblRowsFont_Click

    End Sub

    ''' <summary>
    ''' Appends each value of the enum, in the order Enum.GetValues returns, as a boxed item without
    ''' clearing the combo, so a second call duplicates every entry.
    ''' </summary>
    Private Sub PopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As Type)
        Try
            Dim arrEnums As System.Array = System.Enum.GetValues(enumType)
            For Each enumValue As Object In arrEnums
                combo.Items.Add(enumValue)
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateEnumCombo")
        End Try
    End Sub
    ''' <summary>
    ''' Builds two column lists from mTable. The criteria list cmbFields holds visible columns shown
    ''' in the field chooser, sorted with ColumnNameSort. The target list cmbFieldsSelect holds
    ''' every visible column in grid position order. Each item is an ObjectNamed whose Value is the
    ''' column and whose Name is displayed.
    ''' </summary>
    Private Sub PopulateCombos()
        Try
            'fields is cmbFields.SelectedValue

            Dim cms As New Sorting.ColumnCaptionSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)
            Dim columns As New ArrayList()

            Dim column As GridEXColumn

            For Each column In mTable.Columns
                If column.Visible Then
                    If column.ShowInFieldChooser Then
                        columns.Add(New Classes.Objects.ObjectNamed(column, Sorting.GetColumnFriendlyName(column, "Prefix", ACTData.ACTTableName.SalesOpportunity.ToString)))

                    End If
                End If
            Next

            Dim columnCompare As New Sorting.ColumnNameSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)
            columns.Sort(columnCompare)

            ' Binding this list to the combo fires cmbFields_SelectedIndexChanged only if the
            ' handler is attached, and it is not attached yet at this point in ShowDialog.
            Me.cmbFields.DataSource = columns
            Me.cmbFields.ValueMember = "Value"
            Me.cmbFields.DisplayMember = "Name"

            'populate combo_selectedColor.
            Dim columns2 As New ArrayList()
            Dim n As Int32
            ' GetColumnInPosition walks the columns in on-screen order, not collection order.
            For n = 0 To (mTable.Columns.Count - 1)
                column = mTable.Columns.GetColumnInPosition(n)
                If column.Visible Then
                    columns2.Add(New Classes.Objects.ObjectNamed(column, Sorting.GetColumnFriendlyName(column, "Prefix", ACTData.ACTTableName.SalesOpportunity.ToString)))
                End If
            Next
            Me.cmbFieldsSelect.DataSource = columns2
            Me.cmbFieldsSelect.ValueMember = "Value"
            Me.cmbFieldsSelect.DisplayMember = "Name"


            'CONDITION
            Try
                ' Each enum combo has its own Try so one failure does not leave the other combos
                ' empty.
                Me.PopulateEnumCombo(Me.cmbCondition, GetType(ConditionOperator))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbCondition")
            End Try

            'APPEARANCE Background
            Try
                PopulateEnumCombo(Me.cmbItemBkgStyle, GetType(BackgroundGradientMode))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbItemBkgStyle")
            End Try

            'APPEARANCE Formating
            Try
                PopulateEnumCombo(Me.cmbAppearence, GetType(Appearance))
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
    ''' Shows a color as a swatch by setting both the back and fore color of the label to it, which
    ''' hides the text. An empty color shows white with gray text.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal targetLabel As Label, ByVal labelColor As Color)
        Try
            If labelColor.IsEmpty Then
                targetLabel.BackColor = Color.White
                targetLabel.ForeColor = Color.Gray
            Else
                ' A color built from ARGB 0 reports Name "0", and that swatch is shown as black.
                If labelColor.Name = "0" Then
                    labelColor = Color.Black
                End If
                targetLabel.BackColor = labelColor
                targetLabel.ForeColor = labelColor
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetColorToLabel")
        End Try
    End Sub
    ''' <summary>
    ''' Code 1 enables the date inputs and code 2 enables only txtValue1. Other codes disable both
    ''' and leave the criteria panel as it was. TxtValue2 is never changed here and both radios are
    ''' always re-enabled.
    ''' </summary>
    Private Sub SetRuleConditionOptions(ByVal Condition As Integer)
        Try
            Dim enableDate, enableValue, enableBoolean As Boolean
            enableDate = False
            enableValue = False
            enableBoolean = False

            Select Case Condition
                Case 1
                    enableDate = True
                    Me.pnlConditionCriteria.Enabled = True

                Case 2 'value
                    enableValue = True
                    Me.pnlConditionCriteria.Enabled = True
                Case 3
                    enableBoolean = True
                    Me.pnlConditionCriteria.Enabled = True

            End Select

            Me.lblCurrentDate.Enabled = enableDate
            Me.lblFuture.Enabled = enableDate
            Me.txtDateTo.Enabled = enableDate

            Me.txtValue1.Enabled = enableValue

            Me.radDateRange.Enabled = True
            Me.radValue.Enabled = True


        Catch ex As Exception
            LogError.Write(ex, "SetRuleConditionOptions")
        End Try
    End Sub
    ''' <summary>
    ''' "BOOLEAN" swaps cmbCondition for the boolean choice combo and disables the radios and every
    ''' value and date input. Any other text, which callers pass as "STRING", restores the standard
    ''' combo and enables them all.
    ''' </summary>
    Private Sub EnableConditions(ByVal FieldType As String)
        Select Case FieldType
            Case "BOOLEAN"
                Me.cmbConditionBoolean.Visible = True
                Me.cmbConditionBoolean.Enabled = True
                Me.cmbCondition.Visible = False
                Me.cmbCondition.Visible = False
                Me.radDateRange.Enabled = False
                Me.radValue.Enabled = False

                Me.txtValue1.Enabled = False
                Me.TxtValue2.Enabled = False
                Me.txtDateTo.Enabled = False

                Me.lblCurrentDate.Enabled = False
                Me.lblFuture.Enabled = False

            Case Else
                Me.cmbConditionBoolean.Visible = False
                Me.cmbConditionBoolean.Enabled = False
                Me.cmbCondition.Visible = True
                Me.cmbCondition.Enabled = True
                Me.radDateRange.Enabled = True
                Me.radValue.Enabled = True

                Me.txtValue1.Enabled = True
                Me.TxtValue2.Enabled = True
                Me.txtDateTo.Enabled = True

                Me.lblCurrentDate.Enabled = True
                Me.lblFuture.Enabled = True
        End Select
    End Sub
#End Region

#Region " Handlers Grid Events "

    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try
            ' Only record rows carry a rule; the row checkbox shows whether the rule is enabled.
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try

    End Sub
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Try
            Dim row As Janus.Windows.GridEX.GridEXRow
            ' Copies the checkbox back into the rule when the grid commits the record.
            row = jsgConditions.GetRow()
            CType(row.DataRow, myGridEXFormatCondition).Enabled = row.IsChecked
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")

        End Try
    End Sub
    ''' <summary>
    ''' Enables the editor panels only while a row is selected. It then saves the previously loaded
    ''' rule and loads the new row only if that save succeeded. When the save fails, the grid
    ''' selection has still moved while the editor keeps the old rule.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If jsgConditions.SelectedItems.Count = 0 Then
                Me.pnlConditionRuleName.Enabled = False
                Me.pnlConditionCriteria.Enabled = False
                Me.pnlConditionColor.Enabled = False
            Else
                Me.pnlConditionRuleName.Enabled = True
                Me.pnlConditionCriteria.Enabled = True
                Me.pnlConditionColor.Enabled = True
            End If

            If Me.SaveColorRule(_CurrentColorRule) Then

                If Not Me.jsgConditions.GetRow Is Nothing Then
                    LoadColorRule(CType(Me.jsgConditions.GetRow.DataRow, myGridEXFormatCondition))
                End If
            End If

            'remove button - remove function
            If Not Me.jsgConditions.GetRow Is Nothing Then
                Me.uiBtnRemove.Enabled = True
            Else
                Me.uiBtnRemove.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub

    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow
        Try
            ' Each rule row is drawn with a copy of its own FormatStyle, so the list previews what
            ' every rule looks like.
            If e.Row.RowType = RowType.Record Then
                Dim cColorRule As myGridEXFormatCondition
                cColorRule = DirectCast(e.Row.DataRow, myGridEXFormatCondition)
                e.Row.RowStyle = New GridEXFormatStyle(cColorRule.FormatStyle)
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try
    End Sub

    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles jsgConditions.CellValueChanged
        ' Only the selector (checkbox) column toggles the rule's Enabled flag, and it updates the
        ' rule currently loaded in the editor.
        If e.Column.ActAsSelector Then
            _CurrentColorRule.Enabled = Me.jsgConditions.GetRow.IsChecked
            Me.IsDirty = True
        End If
    End Sub

#End Region


#Region " Handlers Color Rules "

#Region "UI Design Buttons"

    ''' <summary>
    ''' Closes without calling SaveColorRule, unlike uiBtnClose_Click.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves pending edits first, then asks for confirmation. Deleting is allowed on the grid only
    ''' for the duration of this call and is switched off again whichever answer is given.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            Dim strPrompt As String
            If Me.SaveColorRule(_CurrentColorRule) Then

                jsgConditions.AllowDelete = InheritableBoolean.True
                If Not Me.jsgConditions.GetRow Is Nothing Then
                    strPrompt = "Remove the color rule named: '" + Me.jsgConditions.GetRow.DataRow.key + "' ?"
                    If MessageBox.Show(strPrompt, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' Delete removes the bound rule from AryConditions, and the file is then
                        ' rewritten from the shortened list.
                        jsgConditions.Delete()
                        jsgConditions.AllowDelete = InheritableBoolean.False
                        Me.IsDirty = False
                        Me.SaveColorRuleTable()
                    Else
                        jsgConditions.AllowDelete = InheritableBoolean.False
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' A successful save gives IsDirty False and disables Save; a failed one keeps the flag
        ' True so the user can retry.
        Me.IsDirty = Not Me.SaveColorRule(_CurrentColorRule)
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' The save result is ignored, so the form closes even when validation fails and the
        ' message has been shown.
        Me.SaveColorRule(_CurrentColorRule)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the current rule first, then appends a black "Untitled" rule whose criteria column is
    ''' column 1 of oGrid's root table, so that table needs at least two columns.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            pnlConditionRuleName.Enabled = True
            pnlConditionCriteria.Enabled = True
            pnlConditionColor.Enabled = True

            If Me.SaveColorRule(_CurrentColorRule) Then
                Dim cColorRule As myGridEXFormatCondition
                cColorRule = New myGridEXFormatCondition(Color.Black)
                cColorRule.Column = m_Grid.RootTable.Columns(1)

                cColorRule.Key = "Untitled"

                Me.AryConditions.Add(cColorRule)
                ' Refetch makes the grid read the grown list before the new last row is selected.
                Me.jsgConditions.Refetch()

                ' Selecting the new last row fires SelectionChanged, which loads the new rule into
                ' the editor.
                Me.jsgConditions.Row = Me.jsgConditions.RecordCount - 1
                Me.jsgConditions.Focus()
                Me.txtName.Focus()
                ' Marked dirty so the new rule is saved the next time a save runs.
                Me.IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

#End Region

#Region "Criteria Level"

    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not cmbCondition.SelectedItem Is Nothing Then
                ' Between and NotBetween show the second value box and set twoValues, which
                ' SaveColorRule reads to decide whether to convert Value2.
                Select Case CType(cmbCondition.SelectedItem, ConditionOperator)
                    Case Janus.Windows.GridEX.ConditionOperator.Between, Janus.Windows.GridEX.ConditionOperator.NotBetween
                        Me.TxtValue2.Visible = True
                        Me.txtValue1.Width = 84
                        twoValues = True
                    Case Else
                        Me.TxtValue2.Visible = False
                        txtValue1.Width = 168
                        twoValues = False
                End Select

            End If
            Me.IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbCondition_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Swaps the standard and boolean condition editors to match the type of the chosen
            ' column; clearing the field also clears the operator choice.
            If Not Me.cmbFields.SelectedItem Is Nothing Then
                If CType(Me.cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If
            Else
                Me.cmbCondition.SelectedItem = Nothing
            End If

            ' Sets the field and enables Save directly, which has the same effect as setting
            ' IsDirty to True.
            Me.uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try
    End Sub


    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbItemBkgStyle_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbAppearence_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Any edit of the name marks the rule dirty; the name reaches the rule only at save time.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Me.IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "txtName_TextChanged")
        End Try
    End Sub

    Private Sub TextColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The color dialog starts from the rule's text color, or from white when none is set.
            Dim tempColor As Color = _CurrentColorRule.FormatStyle.ForeColor

            If tempColor.IsEmpty Then
                cldStyle.Color = Color.White
            Else
                cldStyle.Color = _CurrentColorRule.FormatStyle.ForeColor
            End If

            If cldStyle.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Unlike the combos and text boxes, a chosen color goes straight into the rule's
                ' FormatStyle before any save, and also tints the font preview.
                Me._CurrentColorRule.FormatStyle.ForeColor = cldStyle.Color
                Me.lblRowsFont.ForeColor = cldStyle.Color
                Me.SetColorToLabel(Me.lblTextColor, _CurrentColorRule.FormatStyle.ForeColor)
            End If

            ' Set even when the dialog is cancelled.
            Me.IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "TextColorClick")
        End Try
    End Sub
    Private Sub BackColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Writes the chosen back color into the rule at once, like TextColorClick, and marks
            ' dirty even on cancel.
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColor

            If cldStyle.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Me._CurrentColorRule.FormatStyle.BackColor = cldStyle.Color
                Me.SetColorToLabel(Me.lblBkgColor1, _CurrentColorRule.FormatStyle.BackColor)
            End If
            Me.IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "BackColorClick")
        End Try
    End Sub
    Private Sub BackColor2Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Handles the second gradient color the same way as BackColorClick.
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColorGradient

            If cldStyle.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColorGradient = cldStyle.Color
                Me.SetColorToLabel(Me.lblBkgColor2, _CurrentColorRule.FormatStyle.BackColorGradient)
            End If
            Me.IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "BackColor2Click")
        End Try
    End Sub

    'font
    Private Sub btnRowsFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The dialog starts from the preview label's font. Its choice is written into the rule at
        ' once: the stored Font keeps only name and size, and bold, italic, strikeout and
        ' underline go into the separate TriState properties that LoadColorRule and
        ' SaveColorRuleTable read.
        Try

            FontDialog1.Font = Me.lblRowsFont.Font
            FontDialog1.ShowColor = False
            If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.lblRowsFont.Font = FontDialog1.Font
                Me.lblRowsFont.Font = FontDialog1.Font
                Me.lblRowsFont.Text = FontDialog1.Font.Size.ToString & " pt. " & FontDialog1.Font.Name

                Me._CurrentColorRule.FormatStyle.Font = FontDialog1.Font
                Me._CurrentColorRule.FormatStyle.Font = New Font(FontDialog1.Font.Name, FontDialog1.Font.Size)
                Me._CurrentColorRule.FormatStyle.FontSize = FontDialog1.Font.Size
                Me._CurrentColorRule.FormatStyle.FontBold = IIf(FontDialog1.Font.Bold, TriState.True, TriState.False)
                Me._CurrentColorRule.FormatStyle.FontItalic = IIf(FontDialog1.Font.Italic, TriState.True, TriState.False)
                Me._CurrentColorRule.FormatStyle.FontStrikeout = IIf(FontDialog1.Font.Strikeout, TriState.True, TriState.False)
                Me._CurrentColorRule.FormatStyle.FontUnderline = IIf(FontDialog1.Font.Underline, TriState.True, TriState.False)
                Me.IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnRowsFont_Click")
        End Try
    End Sub

    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFieldsSelect_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Enables the target column combo only when "all columns" is unchecked, which is the
            ' same test SaveColorRule uses.
            If Me.chkColumnsAll.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Me.cmbFieldsSelect.Enabled = True
            Else
                Me.cmbFieldsSelect.Enabled = False
            End If
            Me.IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "chkColumnsAll_CheckedChanged")
        End Try
    End Sub

    Private Sub radDateRange_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Switches the enabled inputs to date mode and marks the rule dirty.
        SetRuleConditionOptions(1)
        Me.IsDirty = True
    End Sub
    Private Sub radValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Switches the enabled inputs to value mode and marks the rule dirty.
        SetRuleConditionOptions(2)
        Me.IsDirty = True
    End Sub
    Private Sub txtDateTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any typing in the date, value or font preview controls below marks the rule dirty so the
        ' next save writes it.
        Me.IsDirty = True
    End Sub
    Private Sub txtValue1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.IsDirty = True
    End Sub
    Private Sub TxtValue2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.IsDirty = True
    End Sub

    Private Sub lblRowsFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.IsDirty = True
    End Sub

    Private Sub uiBtnMoreOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoreOptions.Click
        ' Reveals the advanced style controls. The change is one way, because the button hides
        ' itself and nothing here hides those controls again.
        uiBtnMoreOptions.Visible = False
        Me.LabelStyle.Visible = True
        cmbAppearence.Visible = True
        Me.LabelGradient.Visible = True
        cmbItemBkgStyle.Visible = True
        Me.lblBkgColor2.Visible = True
        Me.btnBkgColor2.Visible = True
        btnRowsFont.Visible = True
        lblRowsFont.Visible = True
        lblTextColor.Visible = True
        btnTextColor.Visible = True
    End Sub

#End Region

#End Region

#End Region

End Class
