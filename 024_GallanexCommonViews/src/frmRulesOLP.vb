' Provides a modal editor for a list of conditional row-formatting rules (myGridEXFormatCondition
' objects held in AryConditions), shown in the jsgConditions grid and saved to an XML file. The
' caller sets AryConditions, oGrid, oDataSetRule, TableNameRule and optionally CurrentRow and
' FirstRow, then calls ShowDialog(table), which fills the combos, binds the list to the grid and
' opens the form. Selecting a grid row first saves the rule being edited (SaveColorRule) and, if
' that succeeds, loads the newly selected rule into the controls (LoadColorRule). Control events
' only set IsDirty, except the color and font pickers, which write straight into the current rule.
' Each save copies the controls into the rule, then SaveColorRuleTable rebuilds the whole DataSet
' table from the list and rewrites the file.
Imports Janus.Windows.GridEX

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx.Sorting

Imports Act.UI
Imports Act.Framework

Public Class frmRulesOLP
#Region " Declarations & Constructor "
    ''' <summary>
    ''' Table whose columns fill the two field combos. ShowDialog assigns it before calling
    ''' PopulateCombos, which reads it, so that order must be kept.
    ''' </summary>
    Private mTable As GridEXTable
    ''' <summary>
    ''' List bound to jsgConditions. Each grid record's DataRow is an item of this list, so edits
    ''' through the grid and through the list affect the same objects. SaveColorRuleTable writes the
    ''' rules in list order.
    ''' </summary>
    Private m_AryConditions As ArrayList
    ''' <summary>
    ''' Used by uiBtnAdd_Click to look up the default column for a new rule in its RootTable, so it
    ''' must be set before the Add button is used.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Only the first table is used. SaveColorRuleTable clears it and refills it on every save, so
    ''' its column names must match the ones written there.
    ''' </summary>
    Private m_DataSetRule As DataSet
    ''' <summary>
    ''' Path passed to WriteXml. The rules file is overwritten at this path on each save.
    ''' </summary>
    Private m_TableNameRule As String = String.Empty
    ''' <summary>
    ''' True only while the operator is Between or NotBetween. It controls whether TxtValue2 is
    ''' shown and whether SaveColorRule converts and stores Value2 or sets it to Nothing.
    ''' </summary>
    Private twoValues As Boolean
    ''' <summary>
    ''' Rule currently shown in the editor. It is Nothing until the first LoadColorRule, and
    ''' SaveColorRule returns True straight away for Nothing. The color and font handlers change
    ''' this object as soon as a dialog returns OK, before any save.
    ''' </summary>
    Private _CurrentColorRule As myGridEXFormatCondition
    ''' <summary>
    ''' Grid row to select when the dialog opens. The value 0 means the row is not set.
    ''' </summary>
    Private m_CurrentRow As Integer = 0
    Private m_FirstRow As Integer = 0
    ''' <summary>
    ''' Some handlers assign this field directly and enable uiBtnSave themselves, which has the same
    ''' effect as setting IsDirty to True.
    ''' </summary>
    Private _isDirty As Boolean = False

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private UsrViewOpportunityList As UsrViewOpportunityList
    ''' <summary>
    ''' Read by PopulateCombos for the "DisplayProductFields" setting that decides how column
    ''' captions are built.
    ''' </summary>
    Private PreferencesOLP As Preferences_OpportunityList

    ''' <summary>
    ''' Stores the host objects and preferences. The grid, list, DataSet and file path are supplied
    ''' later through the properties.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal UsrViewOpportunityList As UsrViewOpportunityList, ByVal PreferencesOLP As Preferences_OpportunityList)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewOpportunityList = UsrViewOpportunityList
        Me.PreferencesOLP = PreferencesOLP
    End Sub

#End Region

#Region " Builder "
    ''' <summary>
    ''' Setting this also enables or disables uiBtnSave, so the button is enabled exactly while
    ''' unsaved editor changes exist.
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
        Set(ByVal NewValue As ArrayList)
            m_AryConditions = NewValue
        End Set
    End Property
    Public Property oGrid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal NewValue As Janus.Windows.GridEX.GridEX)
            m_Grid = NewValue
        End Set
    End Property
    Public Property oDataSetRule() As DataSet
        Get
            Return m_DataSetRule
        End Get
        Set(ByVal NewValue As DataSet)
            m_DataSetRule = NewValue
        End Set
    End Property
    Public Property TableNameRule() As String
        Get
            Return m_TableNameRule
        End Get
        Set(ByVal NewValue As String)
            m_TableNameRule = NewValue
        End Set
    End Property
    Public Property CurrentRow() As Integer
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal NewValue As Integer)
            m_CurrentRow = NewValue
        End Set
    End Property
    Public Property FirstRow() As Integer
        Get
            Return m_FirstRow
        End Get
        Set(ByVal NewValue As Integer)
            m_FirstRow = NewValue
        End Set
    End Property
    ''' <summary>
    ''' Entry point for callers. It shadows the parameterless ShowDialog, prepares the controls, and
    ''' then opens the form modally with the base ShowDialog at the end.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal table As GridEXTable)
        Try
            Me.mTable = table
            PopulateCombos()
            ' An empty data member binds the grid directly to the ArrayList items.
            jsgConditions.SetDataBinding(AryConditions, "")
            jsgConditions.Row = -3

            ' The handler is attached only after binding and the first row assignment. Because of
            ' this, selecting CurrentRow on the next line can raise SelectionChanged, which loads
            ' that rule into the editor.
            AddHandler jsgConditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged

            If Me.CurrentRow <> 0 Then jsgConditions.Row = Me.CurrentRow
            If Me.FirstRow <> 0 Then jsgConditions.FirstRow = Me.FirstRow

            ' Blocks until the form closes. All saving happens inside the dialog, through its own
            ' buttons and selection changes.
            Me.ShowDialog()

        Catch ex As ArgumentException
            LogError.Write(ex, "frmRules2:ShowFormatConditionsForm")
        End Try
    End Sub
    ''' <summary>
    ''' Copies a rule into the editor controls. Handlers are detached for the whole fill, so filling
    ''' the controls neither marks the form dirty nor runs the type- and operator-switching
    ''' handlers.
    ''' </summary>
    Private Sub LoadColorRule(ByVal cColorRule As myGridEXFormatCondition)
        Try
            ' Without this, each assignment below would raise TextChanged or SelectedIndexChanged
            ' and set IsDirty. The next selection change would then save the rule even though
            ' nothing was edited.
            Removehandlers()

            groupConditionCriteria.Enabled = True
            groupConditionRuleName.Enabled = True
            groupConditionColor.Enabled = True

            txtName.Text = cColorRule.Key

            If cColorRule.Column Is Nothing Then
                cmbFields.SelectedIndex = -1
            Else
                ' Matches by reference against the GridEXColumn held in each ObjectNamed. The loop
                ' does not stop at a match, and if nothing matches, cmbFields keeps whatever it
                ' showed before.
                For Each oObject As Object In cmbFields.Items
                    If CType(oObject, ObjectNamed).Value Is cColorRule.Column Then
                        cmbFields.SelectedItem = oObject
                    End If
                Next
            End If

            ' A rule with no target column formats every column. The checkbox is checked and the
            ' target combo disabled, which SaveColorRule turns back into Nothing.
            If cColorRule.TargetColumn Is Nothing Then
                cmbFieldsSelect.SelectedIndex = -1
                chkColumnsAll.CheckState = CheckState.Checked
                cmbFieldsSelect.Enabled = False
            Else
                ' This works because PopulateCombos sets ValueMember to "Value", so SelectedValue
                ' is compared against the GridEXColumn itself.
                cmbFieldsSelect.SelectedValue = cColorRule.TargetColumn
                chkColumnsAll.CheckState = CheckState.Unchecked
                cmbFieldsSelect.Enabled = True
            End If

            cmbCondition.SelectedItem = cColorRule.ConditionOperator
            ' Between and NotBetween need a lower and an upper bound. txtValue1 is halved from 168
            ' to 84 so both boxes fit side by side, the same widths
            ' cmbCondition_SelectedIndexChanged uses.
            twoValues = (cColorRule.ConditionOperator = ConditionOperator.Between OrElse cColorRule.ConditionOperator = ConditionOperator.NotBetween)
            TxtValue2.Visible = twoValues
            If twoValues Then txtValue1.Width = 84 Else txtValue1.Width = 168
            cmbItemBkgStyle.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode
            cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance
            ' These texts are set again by the Select Case below, which is the assignment that
            ' finally stands.
            txtValue1.Text = cColorRule.Value1
            TxtValue2.Text = cColorRule.Value2

            SetColorToLabel(lblTextColor, cColorRule.FormatStyle.ForeColor)
            SetColorToLabel(lblBkgColor1, cColorRule.FormatStyle.BackColor)
            ' lblBkgColorTop always shows the same color as lblBkgColor1, and BackColorClick
            ' updates both of them together.
            SetColorToLabel(lblBkgColorTop, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColor2, cColorRule.FormatStyle.BackColorGradient)

            ' Every style the rule sets is shown, so a rule that is both bold and italic is
            ' previewed as both.
            Dim fontStyleToShow As FontStyle = FontStyle.Regular
            If cColorRule.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
            If cColorRule.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
            If cColorRule.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
            If cColorRule.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
            ' Builds a preview font from the rule's font name and size, with the style flags
            ' combined above.
            lblRowsFont.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, fontStyleToShow)

            lblRowsFont.Text = cColorRule.FormatStyle.Font.Size.ToString + " pt. " + cColorRule.FormatStyle.Font.Name
            ' FilterType chooses the editor mode. "DATE" selects the date-range radio, shows
            ' FilterDateTo and empties both value boxes. "BOOLEAN" uses the dedicated combo. Any
            ' other value selects the value radio.
            Select Case cColorRule.FilterType
                Case "DATE"
                    SetRuleConditionOptions(1)
                    radDateRange.Checked = True
                    txtDateTo.Text = CStr(cColorRule.FilterDateTo)
                    txtValue1.Text = ""
                    TxtValue2.Text = ""
                Case "BOOLEAN"
                    SetRuleConditionOptions(2)
                    EnableConditions("BOOLEAN")
                    ' The combo text is the saved label, for example "Is TRUE". SaveColorRule
                    ' stores the same text in both Value1 and Value2, which is why both boxes
                    ' receive Value1.
                    cmbConditionBoolean.Text = CType(cColorRule.Value1, String)
                    txtDateTo.Text = ""
                    txtValue1.Text = cColorRule.Value1
                    TxtValue2.Text = cColorRule.Value1
                Case Else
                    SetRuleConditionOptions(2)

                    radValue.Checked = True
                    txtDateTo.Text = ""
                    txtValue1.Text = cColorRule.Value1
                    TxtValue2.Text = cColorRule.Value2
            End Select

            ' Runs after the mode-specific setup. For non-boolean rules,
            ' EnableConditions("STRING") re-enables the value and date boxes, so after a load
            ' every one of those boxes is enabled whichever radio is checked.
            If cColorRule.FilterType.ToUpper = "BOOLEAN" Then
                EnableConditions("BOOLEAN")
            Else
                EnableConditions("STRING")
            End If

            ' From this point on, the Save button, the color and font handlers and the grid
            ' checkbox handler all act on this object.
            _CurrentColorRule = cColorRule

            Addhandlers()
        Catch ex As Exception
            LogError.Write(ex, "LoadColorRule")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when there is nothing to save: the rule is Nothing or IsDirty is False. Returns
    ''' False when a typed value fails to convert, after putting focus back on that field, or when
    ''' the save fails (e.g. the rules file can't be written), after showing a message.
    ''' Callers treat False as "stay on the current rule".
    ''' </summary>
    Private Function SaveColorRule(ByVal cColor As myGridEXFormatCondition) As Boolean
        ' Hold the typed values after conversion to the column's type, so a rule on an Int32
        ' column stores 42 rather than "42".
        Dim i32Value1, i32Value2 As Object
        Try
            If Not cColor Is Nothing Then
                If IsDirty Then
                    cColor.Key = txtName.Text
                    ' If no field is selected, SelectedValue is Nothing and the Type access on the
                    ' next line throws. The outer Catch then reports the failure and returns
                    ' False.
                    cColor.Column = CType(cmbFields.SelectedValue, GridEXColumn)
                    ' Compares the name of the column's .NET type, for example System.Boolean
                    ' gives "BOOLEAN", to decide between the boolean editor and the value editor.
                    If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                        cColor.FilterType = "BOOLEAN"
                        cColor.Value1 = cmbConditionBoolean.Text
                        cColor.Value2 = cmbConditionBoolean.Text
                        ' Maps the boolean label to an operator. "Is TRUE" and "Is FALSE" both
                        ' become Equal; which value they test is carried by the label text in
                        ' Value1. A label not listed leaves the operator unchanged.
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
                        ' Values are converted only in value mode. In date mode, Value1 and Value2
                        ' keep whatever the rule held before.
                        If radValue.Checked Then
                            Try
                                ' Converts the trimmed text to the column's type. For an Int32
                                ' column, "42 " becomes 42, while "abc" throws and is reported. By
                                ' then Key and Column have already been written to the rule.
                                i32Value1 = Convert.ChangeType(txtValue1.Text.Trim, cColor.Column.Type)
                                cColor.Value1 = i32Value1
                            Catch ex As Exception
                                MessageBox.Show("Value 1 is not valid.", "Impact - Opportunity Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtValue1.Focus()
                                txtValue1.SelectionStart = txtValue1.Text.Length
                                txtValue1.ScrollToCaret()
                                Return False
                            End Try

                            ' twoValues is set by cmbCondition_SelectedIndexChanged and LoadColorRule,
                            ' for Between and NotBetween. Any other operator clears Value2.
                            If twoValues Then
                                Try
                                    i32Value2 = Convert.ChangeType(TxtValue2.Text.Trim, cColor.Column.Type)
                                    cColor.Value2 = i32Value2
                                Catch ex As Exception
                                    MessageBox.Show("Value 2 is not valid.", "Impact - Opportunity Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    ' Unlike the Value1 failure, this branch moves the caret to
                                    ' the start of TxtValue2 without giving it focus.
                                    TxtValue2.SelectionStart = 0
                                    TxtValue2.ScrollToCaret()
                                    Return False
                                End Try
                            Else
                                ' Clearing Value2 keeps a stale upper bound from surviving after
                                ' the operator changes away from Between.
                                cColor.Value2 = Nothing
                            End If
                        End If

                        ' With no item selected, converting Nothing to the enum gives its zero
                        ' value, so an operator is always stored.
                        cColor.ConditionOperator = CType(cmbCondition.SelectedItem, ConditionOperator)
                        ' If neither radio is checked, FilterType keeps its previous value.
                        If radDateRange.Checked Then
                            cColor.FilterType = "DATE"
                        ElseIf radValue.Checked Then
                            cColor.FilterType = "VALUE"
                        End If
                        ' Val reads the leading number and ignores the rest: "30 days" gives 30,
                        ' "" gives 0. "2.7" gives 2.7, which CType rounds to 3; halves round to
                        ' even, so "2.5" gives 2.
                        cColor.FilterDateTo = CType(Val(txtDateTo.Text), Integer)
                    End If

                    If chkColumnsAll.CheckState = CheckState.Unchecked Then
                        cColor.TargetColumn = CType(cmbFieldsSelect.SelectedValue, GridEXColumn)
                    Else
                        cColor.TargetColumn = Nothing
                    End If
                    cColor.FormatStyle.BackgroundGradientMode = CType(cmbItemBkgStyle.SelectedItem, BackgroundGradientMode)
                    cColor.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Appearance)

                    ' Writes every rule in AryConditions, not only this one. If the write throws,
                    ' the catch below shows a message and IsDirty stays True.
                    Me.SaveColorRuleTable()
                    ' Cleared only after the file write succeeds, which also disables uiBtnSave.
                    IsDirty = False
                    jsgConditions.Refresh()
                End If
            End If
            ' Also reached when there is nothing to save, so callers can go ahead with a selection
            ' change, add or remove.
            Return True
        Catch ex As Exception
            LogError.Write(ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved.", "Impact - Opportunity Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the first table of oDataSetRule from AryConditions, one row per rule, and writes it
    ''' with its schema to TableNameRule. Any failure is logged and rethrown, so SaveColorRule can
    ''' report it.
    ''' </summary>
    Private Sub SaveColorRuleTable()
        Try
            Dim dr As DataRow
            Dim DataTable As DataTable = Me.oDataSetRule.Tables(0)
            ' Clearing first makes the file hold exactly the current list, so rules removed from
            ' the list are also removed from the file.
            DataTable.Clear()

            ' When the list is Nothing, an empty table is written.
            If Not AryConditions Is Nothing Then
                For Each cff As myGridEXFormatCondition In AryConditions
                    dr = DataTable.NewRow
                    dr("AllowMerge") = cff.AllowMerge
                    ' A rule whose Column is Nothing throws here, and that aborts the whole save,
                    ' not just this row.
                    dr("Column2") = cff.Column.Key

                    ' The operator is stored as a decimal string from "0" to "15", in the order
                    ' listed. Whatever reads the file must map the numbers back in the same order.
                    ' An operator not listed leaves the field unset.
                    Select Case cff.ConditionOperator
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
                        Case ConditionOperator.[In]
                            dr("ConditionOperator") = "14"
                        Case ConditionOperator.NotIn
                            dr("ConditionOperator") = "15"
                    End Select

                    dr("isEnabled") = cff.Enabled
                    ' Filled only when the rule has a FilterCondition. The value written is the
                    ' key of the rule's column.
                    If Not cff.FilterCondition Is Nothing Then dr("FilterCondition") = cff.Column.Key
                    dr("FormatStyle_Appearance") = cff.FormatStyle.Appearance.ToString
                    ' Colors are stored as signed ARGB integers. Opaque black gives -16777216, and
                    ' an empty Color gives 0.
                    dr("FormatStyle_BackColor") = cff.FormatStyle.BackColor.ToArgb
                    dr("FormatStyle_BackColorGradient") = cff.FormatStyle.BackColorGradient.ToArgb
                    dr("FormatStyle_BackgroundGradientMode") = cff.FormatStyle.BackgroundGradientMode
                    dr("FormatStyle_Blend") = cff.FormatStyle.Blend
                    dr("FormatStyle_BlendGradient") = cff.FormatStyle.BlendGradient

                    ' If the style has no font, the empty Catch leaves the font name and size
                    ' unset instead of losing the whole row.
                    Try
                        dr("FormatStyle_Font") = cff.FormatStyle.Font.Name
                        dr("FormatStyle_FontSize") = cff.FormatStyle.Font.Size
                    Catch ex As Exception
                    End Try

                    ' Empty and False both store False, and only True stores True. The file
                    ' therefore does not keep the difference between "not set" and "explicitly
                    ' off", and the same holds for the three blocks below.
                    Select Case cff.FormatStyle.FontBold
                        Case Janus.Windows.GridEX.TriState.Empty
                            dr("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.True
                            dr("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.False
                            dr("FormatStyle_FontBold") = False
                    End Select

                    Select Case cff.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.Empty
                            dr("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.True
                            dr("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.False
                            dr("FormatStyle_FontItalic") = False
                    End Select

                    Select Case cff.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.Empty
                            dr("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.True
                            dr("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.False
                            dr("FormatStyle_FontStrikeout") = False
                    End Select

                    Select Case cff.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.Empty
                            dr("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.True
                            dr("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.False
                            dr("FormatStyle_FontUnderline") = False
                    End Select
                    dr("FormatStyle_ForeColor") = cff.FormatStyle.ForeColor.ToArgb
                    dr("FormatStyle_Key") = cff.FormatStyle.Key

                    dr("Key") = cff.Key
                    ' No TargetColumn means the rule applies to all columns, matching the Nothing
                    ' case in LoadColorRule.
                    If Not cff.TargetColumn Is Nothing Then
                        If Not cff.TargetColumn.Key Is String.Empty Then
                            dr("TargetColumn") = cff.TargetColumn.Key
                        End If
                    End If

                    ' Values are stored as text, so an Int32 42 becomes "42". Converting back to
                    ' the column's type is left to whatever reads the file.
                    dr("Value1") = CStr(cff.Value1)
                    dr("Value2") = CStr(cff.Value2)

                    dr("FilterType") = cff.FilterType
                    dr("FilterDateFrom") = cff.FilterDateFrom
                    dr("FilterDateTo") = cff.FilterDateTo
                    dr("FilterNumeric") = cff.FilterNumeric
                    dr("FilterString") = cff.FilterString

                    DataTable.Rows.Add(dr)
                Next
            End If

            ' WriteSchema puts the column definitions into the file along with the rows.
            Me.oDataSetRule.WriteXml(TableNameRule, System.Data.XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveColrRuleTable")
            ' Rethrown after logging so SaveColorRule returns False and shows its message.
            ' uiBtnRemove_Click's own catch handles it when called from there.
            Throw
        End Try
    End Sub
#End Region

#Region " Methods to add and remove event handlers "
    ''' <summary>
    ''' Calls Removehandlers first, so calling this twice does not subscribe any handler twice. Each
    ''' handler ends up setting IsDirty or changing the current rule.
    ''' </summary>
    Private Sub Addhandlers()
        Removehandlers()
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
    ''' Must list the same handlers as Addhandlers. Removing a handler that is not attached does
    ''' nothing, so this is harmless before the first Addhandlers.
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

#Region " Methods to populate controls "
    ''' <summary>
    ''' Adds the boxed enum values themselves as items. LoadColorRule can therefore select an item
    ''' by assigning an enum value, and SaveColorRule can cast SelectedItem straight back.
    ''' </summary>
    Private Sub PopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As Type)
        Dim i As Object
        Dim v As Array
        Try
            v = [Enum].GetValues(enumType)
            For Each i In v
                combo.Items.Add(i)
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateEnumCombo")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the field, target-column and enum combos from mTable. A failure is logged and the
    ''' remaining combos are left as they are.
    ''' </summary>
    Private Sub PopulateCombos()
        Try
            ' Populate combo boxes with columns

            Dim bPullPrdFields As Boolean = IIf(PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False)
            ' The uppercased display mode is passed to GetColumnFriendlyName for each caption. If
            ' the setting has no value, ToString throws and the outer Catch ends the method.
            Dim sPrdFldDisplayMode As String = PreferencesOLP.GetValue("DisplayProductFields").ToString.ToUpper
            Dim CaptionComp As New ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            Dim ListColumns As New ArrayList
            Dim column As GridEXColumn

            ' The rule's test column can be any column offered in the field chooser, hidden or
            ' not.
            For Each column In mTable.Columns
                If column.ShowInFieldChooser Then ListColumns.Add(New ObjectNamed(column, GetColumnFriendlyName(column, sPrdFldDisplayMode, ACTTableName.OPPORTUNITY.ToString)))
            Next

            Dim s As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim maComp As New ColumnNameSort(s, System.Globalization.CompareOptions.StringSort)
            ' Sorted with ColumnNameSort using an invariant-culture string sort, so the order does
            ' not depend on the user's culture.
            ListColumns.Sort(maComp)
            ' With ValueMember set to "Value", SelectedValue returns the GridEXColumn wrapped by
            ' ObjectNamed, which is what SaveColorRule casts to.
            cmbFields.DataSource = ListColumns
            cmbFields.ValueMember = "Value"
            cmbFields.DisplayMember = "Name"

            ' A separate list is used because two combos bound to the same list share one
            ' CurrencyManager, and their selections would move together.
            ListColumns = New ArrayList
            Dim iColumnPos As Integer
            ' Lists only visible columns, in their on-screen position order, without sorting,
            ' because this combo chooses the column that receives the formatting.
            For iColumnPos = 0 To mTable.Columns.Count - 1
                column = mTable.Columns.GetColumnInPosition(iColumnPos)
                If column.Visible Then ListColumns.Add(New ObjectNamed(column, GetColumnFriendlyName(column, sPrdFldDisplayMode, ACTTableName.OPPORTUNITY.ToString)))
            Next

            cmbFieldsSelect.DataSource = ListColumns
            cmbFieldsSelect.ValueMember = "Value"
            cmbFieldsSelect.DisplayMember = "Name"

            ' Each enum combo is filled in its own Try, so a failure in one still lets the others
            ' fill.
            Try
                PopulateEnumCombo(cmbCondition, GetType(ConditionOperator))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbCondition")
            End Try

            Try
                PopulateEnumCombo(cmbItemBkgStyle, GetType(BackgroundGradientMode))

            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbItemBkgStyle")
            End Try
            Try
                PopulateEnumCombo(cmbAppearence, GetType(Appearance))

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
#End Region

#Region " Methods to update controls "
    ''' <summary>
    ''' Sets both BackColor and ForeColor to the color, so the label shows as a solid swatch. An
    ''' empty color is shown as white with gray text.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)
        Try
            If color.IsEmpty Then
                label.BackColor = Color.White
                label.ForeColor = Color.Gray
            Else
                ' A Color built from ARGB 0 reports the Name "0". It is displayed as opaque black
                ' so the swatch is not invisible.
                If color.Name = "0" Then color = Color.Black
                label.BackColor = color
                label.ForeColor = color
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetColorToLabel")
        End Try
    End Sub
    ''' <summary>
    ''' Mode 1 enables the date inputs, mode 2 enables txtValue1, and mode 3 enables neither. Any
    ''' other number disables both sets without touching the group. The two radios are always
    ''' enabled, and TxtValue2 is not touched here.
    ''' </summary>
    Private Sub SetRuleConditionOptions(ByVal Condition As Integer)
        Try
            Dim isCondition As Boolean = False,
                IsValue As Boolean = False,
                IsNone As Boolean = False

            Select Case Condition
                Case 1
                    isCondition = True
                    groupConditionCriteria.Enabled = True
                Case 2
                    IsValue = True
                    groupConditionCriteria.Enabled = True
                Case 3
                    IsNone = True
                    groupConditionCriteria.Enabled = True
            End Select

            lblCurrentDate.Enabled = isCondition
            lblFuture.Enabled = isCondition
            txtDateTo.Enabled = isCondition
            txtValue1.Enabled = IsValue
            radDateRange.Enabled = True
            radValue.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "SetRuleConditionOptions")
        End Try
    End Sub
    Private Sub EnableConditions(ByVal FieldType As String)
        Select Case FieldType
            ' For boolean columns, the operator and value both come from cmbConditionBoolean's
            ' text, so the general operator combo is hidden and the date and value inputs are
            ' disabled.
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
            ' Every other type string restores the general editor, with all value and date inputs
            ' enabled.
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

#Region " jsgFilterConditions Events & Method to save ColorRules "
    ''' <summary>
    ''' Shows each rule's Enabled flag in the row's checkbox as the grid loads it.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the row checkbox back into the rule's Enabled flag when the grid commits the record.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, _
     ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Try
            Dim gRow As Janus.Windows.GridEX.GridEXRow = jsgConditions.GetRow
            CType(gRow.DataRow, myGridEXFormatCondition).Enabled = gRow.IsChecked
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try
    End Sub
    ''' <summary>
    ''' The editor holds one rule at a time. If saving it fails, the newly selected rule is not
    ''' loaded, so the controls keep the old rule and its values stay in place for correction.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.SaveColorRule(_CurrentColorRule) Then
                If Not jsgConditions.GetRow Is Nothing Then LoadColorRule(CType(jsgConditions.GetRow.DataRow, myGridEXFormatCondition))
            End If

            ' The Remove button is enabled only while a row is selected.
            If Not jsgConditions.GetRow Is Nothing Then
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Each row is previewed in its rule's own format. A new GridEXFormatStyle is built from the
    ''' rule's style for every row.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow
        Try
            If e.Row.RowType = RowType.Record Then
                Dim ruleColor As myGridEXFormatCondition = CType(e.Row.DataRow, myGridEXFormatCondition)
                e.Row.RowStyle = New GridEXFormatStyle(ruleColor.FormatStyle)
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Fires when the selector checkbox column changes. It updates _CurrentColorRule, so it relies
    ''' on the changed row being the rule currently loaded.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, _
      ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles jsgConditions.CellValueChanged

        If e.Column.ActAsSelector Then
            _CurrentColorRule.Enabled = jsgConditions.GetRow.IsChecked
            IsDirty = True
        End If

    End Sub
#End Region

#Region " Form buttons "
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the current rule first and removes nothing if that save fails. After the user
    ''' confirms, the selected record is deleted and the whole list is rewritten to the file.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        Dim DialogQuestion As String
        Try
            If Me.SaveColorRule(_CurrentColorRule) Then
                ' Deleting is allowed only for the confirmed removal below.
                jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                If Not jsgConditions.GetRow Is Nothing Then
                    ' The Key is read late-bound from the row's DataRow, the rule object.
                    DialogQuestion = "Remove the color rule named: '" + jsgConditions.GetRow.DataRow.key + "' ?"
                    ' The default button is No, so pressing Enter keeps the rule.
                    If MessageBox.Show(DialogQuestion, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                        jsgConditions.Delete()
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                        IsDirty = False
                        Me.SaveColorRuleTable()
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub
    Private Sub uiBtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnSave.Click
        ' On success SaveColorRule has already cleared IsDirty. On failure this keeps IsDirty
        ' True, so Save stays enabled for another try.
        IsDirty = Not SaveColorRule(_CurrentColorRule)
    End Sub
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnClose.Click
        ' The result is not checked, so the form closes even after a failed save, and the edits
        ' that failed are not written.
        SaveColorRule(_CurrentColorRule)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds a new rule named "Untitled" with black as its constructor color, on the "OPPORTUNITY
    ''' Name" column of oGrid's root table, and selects it for editing.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        Try
            If Me.SaveColorRule(_CurrentColorRule) Then
                Dim NewRule As New myGridEXFormatCondition(Color.Black)
                NewRule.Column = m_Grid.RootTable.Columns("OPPORTUNITY Name")
                NewRule.Key = "Untitled"
                AryConditions.Add(NewRule)

                ' Refetch makes the grid pick up the new list item. Moving to the last record
                ' raises SelectionChanged, which finds nothing dirty and loads the new rule into
                ' the editor.
                jsgConditions.Refetch()
                jsgConditions.Row = jsgConditions.RecordCount - 1
                ' Handlers are attached again by now, so this also runs
                ' cmbFields_SelectedIndexChanged, which switches the editor to the column's type.
                cmbFields.SelectedValue = NewRule.Column

                jsgConditions.Focus()
                txtName.Focus()
                ' Marked dirty so the new rule is written on the next save or selection change,
                ' even if the user changes nothing.
                IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub
#End Region

#Region " Controls Events "
    ''' <summary>
    ''' Switches between the one-value and two-value layouts using the same widths as LoadColorRule,
    ''' and records the choice in twoValues for SaveColorRule.
    ''' </summary>
    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not cmbCondition.SelectedItem Is Nothing Then
                Select Case CType(cmbCondition.SelectedItem, ConditionOperator)
                    Case ConditionOperator.Between, ConditionOperator.NotBetween
                        TxtValue2.Visible = True
                        txtValue1.Width = 84
                        twoValues = True
                    Case Else
                        TxtValue2.Visible = False
                        txtValue1.Width = 168
                        twoValues = False
                End Select
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbCondition_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Switches between the boolean editor and the general editor according to the selected
    ''' column's type.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not Me.cmbFields.SelectedItem Is Nothing Then
                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If
            Else
                ' With no field selected, the operator selection is cleared as well.
                cmbCondition.SelectedItem = Nothing
            End If
            uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbItemBkgStyle_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Has the same effect as setting IsDirty to True.
    ''' </summary>
    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbAppearence_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "txtName_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The rule's ForeColor is changed as soon as the dialog returns OK. IsDirty is set even when
    ''' the dialog is cancelled.
    ''' </summary>
    Private Sub TextColorClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If _CurrentColorRule.FormatStyle.ForeColor.IsEmpty Then
                ' An empty foreground color opens the dialog at white.
                cldStyle.Color = Color.White
            Else
                cldStyle.Color = _CurrentColorRule.FormatStyle.ForeColor
            End If

            If cldStyle.ShowDialog(Me) = DialogResult.OK Then
                _CurrentColorRule.FormatStyle.ForeColor = cldStyle.Color
                ' The font preview label also takes the new text color.
                lblRowsFont.ForeColor = cldStyle.Color
                SetColorToLabel(lblTextColor, _CurrentColorRule.FormatStyle.ForeColor)

            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "TextColorClick")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the first background color. Both the lblBkgColor1 and lblBkgColorTop swatches are
    ''' refreshed to match.
    ''' </summary>
    Private Sub BackColorClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColor
            If cldStyle.ShowDialog(Me) = DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColor = cldStyle.Color
                SetColorToLabel(lblBkgColor1, _CurrentColorRule.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColorTop, _CurrentColorRule.FormatStyle.BackColor)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "BackColorClick")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the second gradient color, which SaveColorRuleTable stores as
    ''' FormatStyle_BackColorGradient.
    ''' </summary>
    Private Sub BackColor2Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColorGradient
            If cldStyle.ShowDialog(Me) = DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColorGradient = cldStyle.Color
                SetColorToLabel(lblBkgColor2, _CurrentColorRule.FormatStyle.BackColorGradient)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "BackColor2Click")
        End Try
    End Sub
    ''' <summary>
    ''' Starts the dialog from the preview font. On OK it updates the preview and the rule's font,
    ''' size and style flags directly, then marks the form dirty.
    ''' </summary>
    Private Sub btnRowsFont_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            FontDialog1.Font = lblRowsFont.Font
            FontDialog1.ShowColor = False

            If FontDialog1.ShowDialog() = DialogResult.OK Then
                lblRowsFont.Font = FontDialog1.Font
                lblRowsFont.Font = FontDialog1.Font
                lblRowsFont.Text = FontDialog1.Font.Size.ToString + " pt. " + FontDialog1.Font.Name

                _CurrentColorRule.FormatStyle.Font = FontDialog1.Font
                ' The rule's Font is rebuilt from name and size only. Bold, italic, strikeout and
                ' underline are kept in the separate Font* properties that LoadColorRule and
                ' SaveColorRuleTable read.
                _CurrentColorRule.FormatStyle.Font = New Font(FontDialog1.Font.Name, FontDialog1.Font.Size)
                _CurrentColorRule.FormatStyle.FontSize = FontDialog1.Font.Size
                _CurrentColorRule.FormatStyle.FontBold = CType(IIf(FontDialog1.Font.Bold, TriState.True, TriState.False), Integer)
                _CurrentColorRule.FormatStyle.FontItalic = IIf(FontDialog1.Font.Italic, TriState.True, TriState.False)
                _CurrentColorRule.FormatStyle.FontStrikeout = IIf(FontDialog1.Font.Strikeout, TriState.True, TriState.False)
                _CurrentColorRule.FormatStyle.FontUnderline = IIf(FontDialog1.Font.Underline, TriState.True, TriState.False)

                IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnRowsFont_Click")
        End Try
    End Sub
    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFieldsSelect_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' The target-column combo is usable only when "all columns" is unchecked, the same rule
    ''' LoadColorRule and SaveColorRule apply.
    ''' </summary>
    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If chkColumnsAll.CheckState = CheckState.Unchecked Then
                cmbFieldsSelect.Enabled = True
            Else
                cmbFieldsSelect.Enabled = False
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "chkColumnsAll_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on both checking and unchecking, and does not read Checked.
    ''' </summary>
    Private Sub radDateRange_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetRuleConditionOptions(1)
        IsDirty = True
    End Sub
    Private Sub radValue_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetRuleConditionOptions(2)
        IsDirty = True
    End Sub
    ''' <summary>
    ''' Typed text is only checked when the rule is saved; here the form is just marked dirty.
    ''' </summary>
    Private Sub txtDateTo_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        IsDirty = True
    End Sub
    Private Sub txtValue1_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        IsDirty = True
    End Sub
    Private Sub TxtValue2_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        IsDirty = True
    End Sub
    ''' <summary>
    ''' Clicking the preview label marks the form dirty even though nothing on the rule changes.
    ''' </summary>
    Private Sub lblRowsFont_Click(ByVal sender As Object, ByVal e As EventArgs)
        IsDirty = True
    End Sub

#End Region

End Class
