' Edits a list of grid formatting rules in a modal dialog and writes them to an XML file through a
' DataSet. ShowFormatConditionsForm fills the pickers from a GridEX table, binds the rule list to
' the jsgConditions grid and opens the dialog. Selecting a grid row makes that rule the active
' condition and loads it into the editor controls. Some controls write into the active rule at
' once. GetConditionValues pulls the rest in when the selection moves away, on save and on close.
' SaveFilterConditions then rewrites the first table of oDataSetRule from AryConditions and saves
' it, while change handlers enable Save and each load or save disables it again.
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities

Public Class frmRulesTLP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid table whose columns feed the field pickers; ShowFormatConditionsForm sets it before
    ''' PopulateCombos reads it.
    ''' </summary>
    Dim mTable As GridEXTable
    ''' <summary>
    ''' Rule list bound to jsgConditions. New rules are appended here, and SaveFilterConditions
    ''' writes every entry in list order.
    ''' </summary>
    Private m_AryConditions As ArrayList
    Private m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Its first table receives one row per rule on save, and the whole DataSet is written to the
    ''' path held in m_TableNameRule.
    ''' </summary>
    Private m_DataSetRule As DataSet
    Private m_TableNameRule As String = String.Empty
    ''' <summary>
    ''' Set by cmbCondition_SelectedIndexChanged for Between and NotBetween; it tells
    ''' GetConditionValues whether to convert and store the second value.
    ''' </summary>
    Dim twoValues As Boolean
    ''' <summary>
    ''' Rule currently shown in the editor. Assign it through ActiveCondition so the outgoing rule
    ''' keeps its edits.
    ''' </summary>
    Dim mActiveCondition As myGridEXFormatCondition
    Private m_LastFilterType As String = ""
    ''' <summary>
    ''' Grid row and first visible row restored when the dialog opens; zero means the grid keeps its
    ''' own position.
    ''' </summary>
    Private m_CurrentRow As Integer = 0
    Private m_FirstRow As Integer = 0
    ''' <summary>
    ''' Supplies the contact-field settings used to build friendly column names in PopulateCombos.
    ''' </summary>
    Private PreferencesTLP As Classes.Preferences_TaskList

    Friend Sub New(ByVal PreferencesTLP As Classes.Preferences_TaskList)
        InitializeComponent()
        Me.PreferencesTLP = PreferencesTLP
    End Sub

#Region " Properties "

    Private Property ActiveCondition() As myGridEXFormatCondition
        Get
            Return mActiveCondition
        End Get
        Set(ByVal Value As myGridEXFormatCondition)
            ' Reselecting the same rule does nothing, so the controls are neither re-read nor
            ' reloaded.
            If (Value Is mActiveCondition) Then
                Exit Property
            End If
            ' Control values are written into the outgoing rule before the field switches. After
            ' the switch they would land in the new rule, and the reload below would overwrite
            ' them unsaved. A failed conversion shows its message, but the switch still happens
            ' because the result is not checked here.
            If (mActiveCondition Is Nothing = False) Then
                GetConditionValues()
            End If
            mActiveCondition = Value
            OnActiveConditionChanged()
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
            Return Me.m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Me.m_Grid = Value
        End Set
    End Property

    Public Property oDataSetRule() As DataSet
        Get
            Return Me.m_DataSetRule
        End Get
        Set(ByVal Value As DataSet)
            Me.m_DataSetRule = Value
        End Set
    End Property

    Public Property TableNameRule() As String
        Get
            Return Me.m_TableNameRule
        End Get
        Set(ByVal Value As String)
            Me.m_TableNameRule = Value
        End Set
    End Property

    Public Property CurrentRow() As Integer
        Get
            Return Me.m_CurrentRow
        End Get
        Set(ByVal Value As Integer)
            Me.m_CurrentRow = Value
        End Set
    End Property

    Public Property FirstRow() As Integer
        Get
            Return Me.m_FirstRow
        End Get
        Set(ByVal Value As Integer)
            Me.m_FirstRow = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The caller sets AryConditions, oGrid, oDataSetRule and TableNameRule first, since binding,
    ''' adding and saving read them. Only an ArgumentException is caught here; other exceptions
    ''' reach the caller.
    ''' </summary>
    Public Sub ShowFormatConditionsForm(ByVal table As GridEXTable)
        Try
            mTable = table
            PopulateCombos()
            ' Binds the rule objects themselves as grid records, which the row handlers below cast
            ' back to myGridEXFormatCondition.
            jsgConditions.SetDataBinding(AryConditions, "")
            jsgConditions.Row = -3
            ' Runs before any rule is selected, so the editor groups start disabled and empty.
            OnActiveConditionChanged()
            ' The selection handler is attached after the initial binding and row reset, so those
            ' steps cannot load a rule. Restoring CurrentRow below happens with the handler
            ' attached, so that position change can load its rule.
            AddHandler Me.jsgConditions.SelectionChanged, AddressOf Me.jsgConditions_SelectionChanged
            If Me.CurrentRow <> 0 Then
                jsgConditions.Row = Me.CurrentRow
            End If
            If Me.FirstRow <> 0 Then
                jsgConditions.FirstRow = Me.FirstRow
            End If
            ' Blocks until the dialog closes; all editing happens in the handlers below.
            ShowDialog()
        Catch ex As ArgumentException
            LogError.Write(ex, "frmRules2:ShowFormatConditionsForm")
        End Try
    End Sub

    ''' <summary>
    ''' Adds each member of the enum as a boxed enum value, in the order Enum.GetValues returns
    ''' them. SelectedItem can then be compared with an enum value and cast back to the enum type.
    ''' </summary>
    Private Sub PopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As System.Type)
        Dim values As System.Array = [System].Enum.GetValues(enumType)
        For Each enumValue As Object In values
            combo.Items.Add(enumValue)
        Next
    End Sub

    ''' <summary>
    ''' cmbFields lists the columns shown in the field chooser, sorted by name with the invariant
    ''' culture. cmbFieldsSelect lists the visible columns in display order under friendly names.
    ''' Each item is an ObjectNamed whose Value is the GridEXColumn, and that column is what
    ''' SelectedValue returns elsewhere in the form.
    ''' </summary>
    Private Sub PopulateCombos()
        Try
            Dim column As GridEXColumn
            Dim pullContactsFields As Boolean
            Dim displayContactFields As String
            Dim sort As GridEx.Sorting.ColumnCaptionSort = New GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            Dim resultColumns As New ArrayList
            Dim resultFields As New ArrayList
            ' The preference must be exactly "TRUE"; any other text, including "true", counts as
            ' False.
            pullContactsFields = CType(IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False), Boolean)
            displayContactFields = PreferencesTLP.GetValue("DisplayContactFields").ToString.ToUpper
            For Each column In mTable.Columns
                If column.ShowInFieldChooser Then resultColumns.Add(New Classes.Objects.ObjectNamed(column, column.Caption))
            Next
            Dim myCI As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim nameSort As GridEx.Sorting.ColumnNameSort = New GridEx.Sorting.ColumnNameSort(myCI, System.Globalization.CompareOptions.StringSort)
            resultColumns.Sort(nameSort)
            cmbFields.DataSource = resultColumns
            cmbFields.ValueMember = "Value"
            cmbFields.DisplayMember = "Name"

            ' GetColumnInPosition walks the display order, so the target-column list follows the
            ' grid's column layout rather than its collection order.
            For i As Integer = 0 To mTable.Columns.Count - 1
                column = mTable.Columns.GetColumnInPosition(i)
                If column.Visible Then resultFields.Add(New Classes.Objects.ObjectNamed(column, GridEx.Sorting.GetColumnFriendlyName(column, pullContactsFields, displayContactFields)))
            Next
            cmbFieldsSelect.DataSource = resultFields
            cmbFieldsSelect.ValueMember = "Value"
            cmbFieldsSelect.DisplayMember = "Name"


            ' Each enum list is filled in its own Try, so a failure in one still leaves the others
            ' filled; each failure is logged under its own tag.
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
                PopulateEnumCombo(cmbAppearence, GetType(Janus.Windows.GridEX.Appearance))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbAppearence")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "frmRules2:PopulateCombos")
        End Try
    End Sub

    ''' <summary>
    ''' Saves every rule. It pulls pending edits, clears the first table, adds one row per rule in
    ''' list order and writes the DataSet with its schema to TableNameRule. An exception raised
    ''' before the write is logged, and the file is not touched.
    ''' </summary>
    Private Sub SaveFilterConditions()
        Try
            ' Pending control edits are pulled into the active rule first. Otherwise they would be
            ' missing from the rows written below. A value that fails to convert stops the save.
            If Not GetConditionValues() Then Exit Sub
            ' Reloads the editors from the rule just updated, which also turns Save off.
            OnActiveConditionChanged()
            Dim currentRowConditionsTable As DataTable = oDataSetRule.Tables(0)
            Dim RowConditions As DataRow
            ' Because the table is cleared first, a removed rule disappears from the file. After
            ' the loop the table holds one row for each entry in AryConditions.
            currentRowConditionsTable.Clear()
            'Remove the old conditions from the data set
            If AryConditions Is Nothing = False Then
                Dim Condition2 As myGridEXFormatCondition
                For Each Condition2 In AryConditions
                    RowConditions = currentRowConditionsTable.NewRow()
                    RowConditions("AllowMerge") = Condition2.AllowMerge
                    RowConditions("Column2") = Condition2.Column.Key
                    ' Operators are stored as text codes from this fixed list; for example,
                    ' Between becomes "6". An operator outside the sixteen listed cases leaves the
                    ' column unset.
                    Select Case Condition2.ConditionOperator
                        Case ConditionOperator.Equal
                            RowConditions("ConditionOperator") = "0"
                        Case ConditionOperator.NotEqual
                            RowConditions("ConditionOperator") = "1"
                        Case ConditionOperator.GreaterThan
                            RowConditions("ConditionOperator") = "2"
                        Case ConditionOperator.GreaterThanOrEqualTo
                            RowConditions("ConditionOperator") = "3"
                        Case ConditionOperator.LessThan
                            RowConditions("ConditionOperator") = "4"
                        Case ConditionOperator.LessThanOrEqualTo
                            RowConditions("ConditionOperator") = "5"
                        Case ConditionOperator.Between
                            RowConditions("ConditionOperator") = "6"
                        Case ConditionOperator.NotBetween
                            RowConditions("ConditionOperator") = "7"
                        Case ConditionOperator.Contains
                            RowConditions("ConditionOperator") = "8"
                        Case ConditionOperator.NotContains
                            RowConditions("ConditionOperator") = "9"
                        Case ConditionOperator.BeginsWith
                            RowConditions("ConditionOperator") = "10"
                        Case ConditionOperator.EndsWith
                            RowConditions("ConditionOperator") = "11"
                        Case ConditionOperator.IsNull
                            RowConditions("ConditionOperator") = "12"
                        Case ConditionOperator.NotIsNull
                            RowConditions("ConditionOperator") = "13"
                        Case ConditionOperator.IsEmpty
                            RowConditions("ConditionOperator") = "14"
                        Case ConditionOperator.NotIsEmpty
                            RowConditions("ConditionOperator") = "15"
                    End Select
                    RowConditions("isEnabled") = Condition2.Enabled
                    ' When a filter condition exists, the column records the rule's column key
                    ' rather than the filter itself.
                    If Condition2.FilterCondition Is Nothing = False Then
                        RowConditions("FilterCondition") = Condition2.Column.Key
                    End If
                    RowConditions("FormatStyle_Appearance") = Condition2.FormatStyle.Appearance.ToString
                    RowConditions("FormatStyle_BackColor") = Condition2.FormatStyle.BackColor.ToArgb
                    RowConditions("FormatStyle_BackColorGradient") = Condition2.FormatStyle.BackColorGradient.ToArgb
                    RowConditions("FormatStyle_BackgroundGradientMode") = Condition2.FormatStyle.BackgroundGradientMode
                    RowConditions("FormatStyle_Blend") = Condition2.FormatStyle.Blend
                    RowConditions("FormatStyle_BlendGradient") = Condition2.FormatStyle.BlendGradient
                    ' If reading the font throws, the name and size columns stay unset and the row
                    ' is still added.
                    Try
                        RowConditions("FormatStyle_Font") = Condition2.FormatStyle.Font.Name
                        RowConditions("FormatStyle_FontSize") = Condition2.FormatStyle.Font.Size
                    Catch ax As Exception

                    End Try
                    ' TriState Empty and False both store False, so each font flag is written as a
                    ' plain Boolean.
                    Select Case Condition2.FormatStyle.FontBold
                        Case Janus.Windows.GridEX.TriState.Empty
                            RowConditions("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.[True]
                            RowConditions("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.[False]
                            RowConditions("FormatStyle_FontBold") = False
                    End Select
                    Select Case Condition2.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.Empty
                            RowConditions("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.[True]
                            RowConditions("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.[False]
                            RowConditions("FormatStyle_FontItalic") = False
                    End Select
                    Select Case Condition2.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.Empty
                            RowConditions("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.[True]
                            RowConditions("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.[False]
                            RowConditions("FormatStyle_FontStrikeout") = False
                    End Select
                    Select Case Condition2.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.Empty
                            RowConditions("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.[True]
                            RowConditions("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.[False]
                            RowConditions("FormatStyle_FontUnderline") = False
                    End Select
                    RowConditions("FormatStyle_ForeColor") = Condition2.FormatStyle.ForeColor.ToArgb
                    RowConditions("FormatStyle_Key") = Condition2.FormatStyle.Key
                    RowConditions("Key") = Condition2.Key
                    ' A rule with no target column leaves this column unset, matching the ticked
                    ' all-columns box in the editor.
                    If Condition2.TargetColumn Is Nothing = False Then
                        RowConditions("TargetColumn") = Condition2.TargetColumn.Key
                    End If
                    ' Values are stored as text whatever the column type; for example, a converted
                    ' Int32 value of 42 is written as "42".
                    RowConditions("Value1") = CStr(Condition2.Value1)
                    RowConditions("Value2") = CStr(Condition2.Value2)
                    RowConditions("FilterType") = Condition2.FilterType
                    RowConditions("FilterDateFrom") = Condition2.FilterDateFrom
                    RowConditions("FilterDateTo") = Condition2.FilterDateTo
                    RowConditions("FilterNumeric") = Condition2.FilterNumeric
                    RowConditions("FilterString") = Condition2.FilterString

                    currentRowConditionsTable.Rows.Add(RowConditions)
                Next
            End If

            ' Writing the schema keeps the column types in the same file as the rows.
            oDataSetRule.WriteXml(TableNameRule, XmlWriteMode.WriteSchema)
            OnActiveConditionChanged()
        Catch ex As Exception
            LogError.Write(ex, "SaveFilterConditions")
        End Try
    End Sub

#Region " GUI Controls handlers "

    ''' <summary>
    ''' Paints a label as a solid swatch by giving its back and fore colours the same value, which
    ''' hides any text on it. An empty colour shows as white with gray text, so the unset state
    ''' looks different from a chosen white. A colour whose Name is "0" is shown as black.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal labelColor As Color)

        Try
            If labelColor.IsEmpty Then
                label.BackColor = Color.White
                label.ForeColor = Color.Gray
            Else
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
    ''' Copies the active rule into the editor controls, or disables and clears them when no rule is
    ''' active. Setting control values fires their change handlers, and several of those write back
    ''' into the rule or enable Save.
    ''' </summary>
    Private Sub OnActiveConditionChanged()
        Try

            If mActiveCondition Is Nothing Then
                groupConditionCriteria.Enabled = False
                groupConditionRuleName.Enabled = False
                groupConditionColor.Enabled = False

                txtName.Text = ""
                cmbFields.SelectedItem = Nothing
                cmbFieldsSelect.SelectedItem = Nothing
                cmbCondition.SelectedValue = Nothing
                cmbItemBkgStyle.SelectedValue = Nothing
                txtValue1.Text = String.Empty
                TxtValue2.Text = String.Empty

                SetColorToLabel(lblTextColor, Color.White)
                SetColorToLabel(lblBkgColor1, Color.White)
                SetColorToLabel(lblBkgColorTop, Color.White)
                SetColorToLabel(lblBkgColor2, Color.White)
            Else
                groupConditionCriteria.Enabled = True
                groupConditionRuleName.Enabled = True
                groupConditionColor.Enabled = True

                txtName.Text = mActiveCondition.Key

                If mActiveCondition.Column Is Nothing Then
                    cmbFields.SelectedIndex = -1
                Else
                    Dim item As Object
                    ' Finds the picker entry whose column key matches the rule's column. If none
                    ' matches, the previous selection stays.
                    For Each item In cmbFields.Items
                        If CType(CType(item, Classes.Objects.ObjectNamed).Value, GridEXColumn).Key Is mActiveCondition.Column.Key Then
                            cmbFields.SelectedItem = item
                            Exit For
                        End If
                    Next

                End If
                ' A rule without a target column is shown with the all-columns box ticked. When
                ' the box state changes, chkColumnsAll_CheckedChanged also disables the target
                ' picker.
                If mActiveCondition.TargetColumn Is Nothing Then
                    cmbFieldsSelect.SelectedIndex = -1
                    chkColumnsAll.CheckState = CheckState.Checked
                Else
                    cmbFieldsSelect.SelectedValue = mActiveCondition.TargetColumn
                    chkColumnsAll.CheckState = CheckState.Unchecked
                End If
                cmbCondition.SelectedItem = mActiveCondition.ConditionOperator

                ' Boolean rules keep their choice text in Value2, for example "IsNot NULL". An
                ' empty Value2 falls back to "Is TRUE".
                Dim value As Object = mActiveCondition.Value2
                If value IsNot Nothing AndAlso value.ToString() <> String.Empty Then
                    cmbConditionBoolean.SelectedItem = mActiveCondition.Value2
                Else
                    cmbConditionBoolean.SelectedItem = "Is TRUE"
                End If

                cmbItemBkgStyle.SelectedItem = mActiveCondition.FormatStyle.BackgroundGradientMode
                cmbAppearence.SelectedItem = mActiveCondition.FormatStyle.Appearance

                txtValue1.Text = CStr(mActiveCondition.Value1)
                TxtValue2.Text = CStr(mActiveCondition.Value2)
                SetColorToLabel(lblTextColor, mActiveCondition.FormatStyle.ForeColor)
                SetColorToLabel(lblBkgColor1, mActiveCondition.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColorTop, mActiveCondition.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColor2, mActiveCondition.FormatStyle.BackColorGradient)

                ' The preview label shows every style the rule sets, e.g. bold and italic together.
                If mActiveCondition.FormatStyle.Font IsNot Nothing Then
                    Dim fontStyleToShow As FontStyle = FontStyle.Regular
                    If mActiveCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
                    If mActiveCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
                    If mActiveCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
                    If mActiveCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
                    Me.lblRowsFont.Font = New Font(mActiveCondition.FormatStyle.Font.Name, mActiveCondition.FormatStyle.Font.Size, fontStyleToShow)

                    Me.lblRowsFont.Text = Me.mActiveCondition.FormatStyle.Font.Size.ToString & " pt. " & Me.mActiveCondition.FormatStyle.Font.Name
                End If

                ' Any FilterType other than "DATE", including "BOOLEAN" and "VALUE", selects the
                ' value option.
                Dim FilterType As String = mActiveCondition.FilterType

                If FilterType = "DATE" Then
                    radDateRange.Checked = True
                Else
                    radValue.Checked = True
                End If
                txtDateTo.Text = mActiveCondition.FilterDateTo.ToString
            End If

            ' Disabled last because loading the controls fires handlers that enable Save, so a
            ' freshly shown rule starts out unchanged.
            uiBtnSave.Enabled = False
        Catch ex As Exception
            LogError.Write(ex, "OnActiveConditionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editor controls into the active rule and returns True. It returns False after
    ''' telling the user which value failed to convert, and saving and closing stop on that result.
    ''' An unexpected exception is logged and the function ends without a Return, so it yields
    ''' False. With no active rule it returns True and changes nothing.
    ''' </summary>
    Private Function GetConditionValues() As Boolean
        Try
            If Not (mActiveCondition Is Nothing) Then
                Dim selectedField As GridEXColumn = CType(Me.cmbFields.SelectedValue, GridEXColumn)
                Dim selectedFieldSelect As New GridEXColumn
                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    selectedFieldSelect = CType(Me.cmbFieldsSelect.SelectedValue, GridEXColumn)
                Else
                    selectedFieldSelect = Nothing
                End If
                ' Boolean columns skip conversion: both values hold the choice text and the
                ' operator comes from it. For example, "Is FALSE" gives Equal and "IsNot TRUE"
                ' gives NotEqual, so TRUE or FALSE survives only in the text. Text outside the six
                ' choices leaves the operator unchanged.
                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    mActiveCondition.FilterType = "BOOLEAN"
                    mActiveCondition.Value1 = Me.cmbConditionBoolean.Text
                    mActiveCondition.Value2 = Me.cmbConditionBoolean.Text
                    Select Case mActiveCondition.Value2
                        Case "Is TRUE"
                            mActiveCondition.ConditionOperator = ConditionOperator.Equal
                        Case "Is FALSE"
                            mActiveCondition.ConditionOperator = ConditionOperator.Equal
                        Case "IsNot TRUE"
                            mActiveCondition.ConditionOperator = ConditionOperator.NotEqual
                        Case "IsNot FALSE"
                            mActiveCondition.ConditionOperator = ConditionOperator.NotEqual
                        Case "Is NULL"
                            mActiveCondition.ConditionOperator = ConditionOperator.IsNull
                        Case "IsNot NULL"
                            mActiveCondition.ConditionOperator = ConditionOperator.NotIsNull
                    End Select
                Else

                    ' Values are converted only in value mode. In date-range mode, Value1 and
                    ' Value2 keep what they held, and only the day count below is read.
                    If radValue.Checked Then
                        Dim convertedValue1 As Object
                        Dim convertedValue2 As Object

                        Try
                            ' The trimmed text is converted to the selected column's type. For
                            ' example, "42" on an Int32 column becomes 42, while "4x" throws and
                            ' is handled by the Catch below.
                            convertedValue1 = [Convert].ChangeType(txtValue1.Text.Trim(), selectedField.Type)

                            ' For Contains with an empty value, placeholder text is put into the
                            ' box and stored as Value1. The method then carries on instead of
                            ' returning False.
                            If CType(cmbCondition.SelectedItem, ConditionOperator) = ConditionOperator.Contains Then

                                If convertedValue1.ToString = String.Empty Then
                                    MessageBox.Show("You must enter a value for this rule condition.                           ", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    txtValue1.Text = "Enter value here"
                                    convertedValue1 = txtValue1.Text
                                    txtValue1.Focus()
                                    txtValue1.SelectionStart = txtValue1.Text.Length
                                    txtValue1.ScrollToCaret()
                                End If
                            End If
                            mActiveCondition.Value1 = convertedValue1
                        Catch
                            MessageBox.Show("Value 1 is not valid.", "Impact - Task List Plus")
                            txtValue1.Focus()
                            txtValue1.SelectionStart = txtValue1.Text.Length
                            txtValue1.ScrollToCaret()
                            Return False
                        End Try
                        ' twoValues reflects the operator last picked in cmbCondition. For
                        ' single-value operators, Value2 is cleared so an old second bound is not
                        ' kept.
                        If twoValues Then
                            Try
                                convertedValue2 = [Convert].ChangeType(TxtValue2.Text.Trim(), selectedField.Type)
                                mActiveCondition.Value2 = convertedValue2
                            Catch
                                MessageBox.Show("Value 2 is not valid.", "Impact - Task List Plus")
                                TxtValue2.SelectionStart = 0
                                TxtValue2.ScrollToCaret()
                                Return False
                            End Try
                        Else
                            mActiveCondition.Value2 = Nothing
                        End If
                    End If
                    mActiveCondition.ConditionOperator = CType(cmbCondition.SelectedItem, ConditionOperator)

                    If Me.radDateRange.Checked Then
                        mActiveCondition.FilterType = "DATE"
                    ElseIf Me.radValue.Checked Then
                        mActiveCondition.FilterType = "VALUE"
                    End If
                    ' Val reads the leading number and ignores the rest. For example, "14 days"
                    ' gives 14, and text with no leading digits gives 0.
                    mActiveCondition.FilterDateTo = CInt(Val(txtDateTo.Text))
                End If
                ' These lines run for both field types, so the name, source column, target column
                ' and style always come from the controls. A ticked all-columns box sets the
                ' target column to Nothing here.
                mActiveCondition.Key = txtName.Text
                mActiveCondition.Column = selectedField
                mActiveCondition.TargetColumn = selectedFieldSelect

                mActiveCondition.FormatStyle.BackgroundGradientMode = CType(cmbItemBkgStyle.SelectedItem, BackgroundGradientMode)
                mActiveCondition.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)

            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "GetConditionValues")
        End Try
    End Function

    ''' <summary>
    ''' Copies each rule's Enabled flag into the row checkbox when the grid loads a record row.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the row checkbox back into the bound rule when the grid commits the row.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Try
            Dim row As GridEXRow = jsgConditions.GetRow()
            CType(row.DataRow, myGridEXFormatCondition).Enabled = row.IsChecked
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try
    End Sub

    ''' <summary>
    ''' Attached in ShowFormatConditionsForm rather than through Handles. Assigning through the
    ''' property stores the outgoing rule's edits before the new rule is loaded. The editor then
    ''' switches to boolean or general mode according to the stored FilterType.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim gRow As GridEXRow = jsgConditions.GetRow()
            If Not IsNothing(gRow) Then
                Me.ActiveCondition = CType(gRow.DataRow, myGridEXFormatCondition)
                If mActiveCondition.FilterType.ToUpper = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If
            Else
                ' With no current row, the editors are cleared and disabled.
                Me.ActiveCondition = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each rule's row is drawn with a style built from the rule's own FormatStyle, so the list
    ''' previews how the rule formats matching rows.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim item As myGridEXFormatCondition = CType(e.Row.DataRow, myGridEXFormatCondition)
                e.Row.RowStyle = New GridEXFormatStyle(item.FormatStyle)

            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Toggling the selector checkbox updates the active rule immediately, and any cell edit
    ''' enables Save.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles jsgConditions.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                mActiveCondition.Enabled = jsgConditions.GetRow().IsChecked
            End If
            uiBtnSave.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_CellValueChanged")
        End Try
    End Sub

#End Region

    'New actions controling group condition criteria
    Private Sub ConditionOptions(ByVal Condition As Integer)
        ' Code 1 enables the day-count controls and code 2 enables the first value box; code 3
        ' disables the whole criteria group. Any other code disables both sets of controls and
        ' leaves the group as it was. Both radio buttons are enabled in every case.
        Try
            Dim DateRange As Boolean = False
            Dim Vals As Boolean = False
            Dim None As Boolean = False
            Select Case Condition
                Case 1
                    DateRange = True
                    groupConditionCriteria.Enabled = True
                Case 2
                    Vals = True
                    groupConditionCriteria.Enabled = True
                Case 3
                    None = True
                    groupConditionCriteria.Enabled = False
            End Select
            Me.lblCurrentDate.Enabled = DateRange
            Me.lblFuture.Enabled = DateRange
            Me.txtDateTo.Enabled = DateRange
            'FOR VALUE 1 it depends the criteria
            Me.txtValue1.Enabled = Vals
            Me.radDateRange.Enabled = True
            Me.radValue.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "ConditionOptions")
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletion is allowed only for the length of this call. Clearing ActiveCondition first stores
    ''' the editor values and empties and disables the editors before the row is deleted.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            ActiveCondition = Nothing
            jsgConditions.Delete()
            jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves, redraws the grid so rows show their updated styles and names, and turns Save off.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SaveFilterConditions()
        jsgConditions.Refresh()
        uiBtnSave.Enabled = False
    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' Close always saves, even when nothing changed. The button's dialog result is Cancel, so a
        ' value that fails validation resets it to keep the dialog open.
        If Not GetConditionValues() Then
            Me.DialogResult = DialogResult.None
            Return
        End If
        ' SaveFilterConditions reads the controls again before writing, using the same text that
        ' has just passed validation.
        SaveFilterConditions()
        Me.Close()
    End Sub

    ''' <summary>
    ''' A new rule starts with a black style, the name "Untitled" and the root-table column at index
    ''' 1, so oGrid must be set and have at least two columns. Refetch shows the appended rule, and
    ''' moving to the last row selects it.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Dim condition As New myGridEXFormatCondition(Color.Black)
        condition.Column = Me.m_Grid.RootTable.Columns.Item(1)
        condition.Key = "Untitled"
        AryConditions.Add(condition)
        jsgConditions.Refetch()
        jsgConditions.Row = jsgConditions.RecordCount - 1
        jsgConditions.Focus()
        txtName.Focus()
        uiBtnSave.Enabled = True
    End Sub

    Private Sub cmbConditionBoolean_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbConditionBoolean.SelectedIndexChanged
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Between and NotBetween split the value area into two boxes of 84 pixels, half of 168, and
    ''' set twoValues. Every other operator shows one full-width box.
    ''' </summary>
    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCondition.SelectedIndexChanged
        If Not (cmbCondition.SelectedItem Is Nothing) Then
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
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' "BOOLEAN" swaps the operator list for the boolean choices and disables the value, date and
    ''' mode controls. Any other text restores the general editor.
    ''' </summary>
    Private Sub EnableConditions(ByVal FieldType As String)
        Select Case FieldType
            Case "BOOLEAN"
                Me.cmbConditionBoolean.Visible = True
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
                Me.cmbCondition.Visible = True
                Me.radDateRange.Enabled = True
                Me.radValue.Enabled = True
                Me.txtValue1.Enabled = True
                Me.TxtValue2.Enabled = True
                Me.txtDateTo.Enabled = True
                Me.lblCurrentDate.Enabled = True
                Me.lblFuture.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Switches the editor to match the chosen column's type. For non-boolean columns, the operator
    ''' controls are enabled only while a rule is active, and an empty operator picker is filled
    ''' from the rule. Save is enabled even after a logged error.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFields.SelectedIndexChanged
        Try
            Dim flag As Boolean

            If Not (cmbFields.SelectedItem Is Nothing) Then
                If (CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN") Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                    If mActiveCondition Is Nothing Then
                        flag = False
                        cmbCondition.SelectedItem = Nothing
                    Else
                        flag = True
                        If cmbCondition.SelectedItem Is Nothing Then
                            cmbCondition.SelectedItem = mActiveCondition.ConditionOperator
                        End If
                    End If
                    txtValue1.Enabled = flag
                    cmbCondition.Enabled = flag
                    lblCondition.Enabled = flag
                End If
            Else
                cmbCondition.SelectedItem = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' The style pickers write into the active rule at once instead of waiting for
    ''' GetConditionValues. With no active rule, the change is ignored and Save stays as it was.
    ''' </summary>
    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbItemBkgStyle.SelectedIndexChanged
        If Not (mActiveCondition Is Nothing) Then
            mActiveCondition.FormatStyle.BackgroundGradientMode = CType(cmbItemBkgStyle.SelectedItem, BackgroundGradientMode)
            uiBtnSave.Enabled = True
        End If
    End Sub

    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAppearence.SelectedIndexChanged
        If Not (mActiveCondition Is Nothing) Then
            mActiveCondition.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The name is written as it is typed, and the grid is refreshed so the list entry follows the
    ''' typing.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If Not (mActiveCondition Is Nothing) Then
            ActiveCondition.Key = txtName.Text
            jsgConditions.Refresh()
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Requires an active rule. The colour dialog opens on the current text colour, or on white
    ''' when none is set, and the preview label takes the chosen colour. Save is enabled even when
    ''' the dialog is cancelled.
    ''' </summary>
    Private Sub TextColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnTextColor.Click, lblTextColor.Click
        If mActiveCondition.FormatStyle.ForeColor.IsEmpty Then
            cldStyle.Color = Color.White
        Else
            cldStyle.Color = mActiveCondition.FormatStyle.ForeColor
        End If
        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            mActiveCondition.FormatStyle.ForeColor = cldStyle.Color()
            lblRowsFont.ForeColor = cldStyle.Color
            SetColorToLabel(lblTextColor, mActiveCondition.FormatStyle.ForeColor)
        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' The top and main background swatches share one colour, so both are repainted.
    ''' </summary>
    Private Sub BackColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click, lblBkgColorTop.Click
        cldStyle.Color = mActiveCondition.FormatStyle.BackColor
        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            mActiveCondition.FormatStyle.BackColor = cldStyle.Color()
            SetColorToLabel(lblBkgColor1, mActiveCondition.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColorTop, mActiveCondition.FormatStyle.BackColor)
        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Edits the second colour of the background gradient.
    ''' </summary>
    Private Sub BackColor2Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click
        cldStyle.Color = mActiveCondition.FormatStyle.BackColorGradient
        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            mActiveCondition.FormatStyle.BackColorGradient = cldStyle.Color()
            SetColorToLabel(lblBkgColor2, mActiveCondition.FormatStyle.BackColorGradient)
        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' The dialog starts from the preview font. The rule's font keeps only the name and size, while
    ''' bold, italic, strikeout and underline go into separate TriState flags. SaveFilterConditions
    ''' stores them that way, and OnActiveConditionChanged rebuilds the preview from them.
    ''' </summary>
    Private Sub btnRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRowsFont.Click
        FontDialog1.Font = lblRowsFont.Font
        FontDialog1.ShowColor = False
        If (FontDialog1.ShowDialog() = DialogResult.OK) Then
            lblRowsFont.Font = FontDialog1.Font
            Me.lblRowsFont.Font = Me.FontDialog1.Font
            Me.lblRowsFont.Text = Me.FontDialog1.Font.Size.ToString & " pt. " & Me.FontDialog1.Font.Name
            mActiveCondition.FormatStyle.Font = Me.FontDialog1.Font
            mActiveCondition.FormatStyle.Font = New Font(Me.FontDialog1.Font.Name, CType(Me.FontDialog1.Font.Size, Single))
            mActiveCondition.FormatStyle.FontSize = Me.FontDialog1.Font.Size
            mActiveCondition.FormatStyle.FontBold = CType(IIf(Me.FontDialog1.Font.Bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
            mActiveCondition.FormatStyle.FontItalic = CType(IIf(Me.FontDialog1.Font.Italic, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
            mActiveCondition.FormatStyle.FontStrikeout = CType(IIf(Me.FontDialog1.Font.Strikeout, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
            mActiveCondition.FormatStyle.FontUnderline = CType(IIf(Me.FontDialog1.Font.Underline, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
        End If
        uiBtnSave.Enabled = True

    End Sub

    ''' <summary>
    ''' The target column is taken from the picker only while the all-columns box is unticked.
    ''' </summary>
    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFieldsSelect.SelectedIndexChanged
        If Not (mActiveCondition Is Nothing) Then
            Dim selectedFieldSelect As New GridEXColumn
            If chkColumnsAll.CheckState = CheckState.Unchecked Then
                selectedFieldSelect = CType(Me.cmbFieldsSelect.SelectedValue, GridEXColumn)
            End If
            mActiveCondition.TargetColumn = selectedFieldSelect
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unticking the box takes the target column from the picker. Ticking it leaves the rule's
    ''' target unchanged until GetConditionValues clears it. The picker is usable only while the box
    ''' is unticked.
    ''' </summary>
    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkColumnsAll.CheckedChanged
        If Not (mActiveCondition Is Nothing) Then
            If chkColumnsAll.Checked <> True Then
                Dim selectedFieldSelect As New GridEXColumn
                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    selectedFieldSelect = CType(Me.cmbFieldsSelect.SelectedValue, GridEXColumn)
                End If
                mActiveCondition.TargetColumn = selectedFieldSelect
            End If
            Me.cmbFieldsSelect.Enabled = Not (chkColumnsAll.Checked)
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Date-range mode enables the day-count controls and disables the first value box.
    ''' </summary>
    Private Sub radDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDateRange.CheckedChanged
        ConditionOptions(1)
        uiBtnSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Value mode enables the first value box and disables the day-count controls.
    ''' </summary>
    Private Sub radValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radValue.CheckedChanged
        ConditionOptions(2)
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' These plain edits only enable Save; GetConditionValues reads their text into the rule later.
    ''' </summary>
    Private Sub txtDateTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDateTo.TextChanged
        uiBtnSave.Enabled = True
    End Sub

    Private Sub txtValue1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue1.TextChanged
        uiBtnSave.Enabled = True
    End Sub

    Private Sub TxtValue2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValue2.TextChanged
        uiBtnSave.Enabled = True
    End Sub

    Private Sub lblRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRowsFont.Click
        uiBtnSave.Enabled = True
    End Sub
End Class
