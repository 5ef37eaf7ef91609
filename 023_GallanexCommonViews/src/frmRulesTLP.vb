' Lets a user edit a list of conditional-format rules for a GridEX table and saves them as an XML
' file. The caller sets AryConditions, oGrid, oDataSetRule and TableNameRule, and may set
' CurrentRow and FirstRow. It then calls ShowFormatConditionsForm, which fills the field and enum
' combos, binds the rule list to jsgConditions and shows the form modally. Selecting a row makes
' that rule the ActiveCondition: the setter first copies the editor controls into the previous
' rule through GetConditionValues, then OnActiveConditionChanged loads the new rule into the
' controls. Name, colors, font, gradient, appearance and target column are written straight into
' the active rule, while value, operator and filter fields reach it only through
' GetConditionValues; saving rebuilds the first table of oDataSetRule from the whole list and
' writes it out.
Imports System.ComponentModel
Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities


''' <summary>
''' uiBtnSave doubles as the unsaved-changes marker: nearly every editor handler enables it, while
''' OnActiveConditionChanged, the save button and the save routine disable it.
''' </summary>
Public Class frmRulesTLP

#Region "Declarations"

    ''' <summary>
    ''' Table whose columns fill both field combos; ShowFormatConditionsForm sets it before
    ''' PopulateCombos reads it.
    ''' </summary>
    Private mTable As GridEXTable
    ''' <summary>
    ''' The caller's rule list, bound to jsgConditions. Rules are edited in place and uiBtnAdd
    ''' appends to it, so the caller's list holds the changes even when nothing is saved.
    ''' </summary>
    Private m_AryConditions As ArrayList
    ''' <summary>
    ''' Grid whose root table supplies the test column for a newly added rule.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Its first table is cleared and refilled from the rule list on each save, then written out as
    ''' XML.
    ''' </summary>
    Private m_DataSetRule As DataSet
    ''' <summary>
    ''' Path passed to DataSet.WriteXml on each save.
    ''' </summary>
    Private m_TableNameRule As String = String.Empty
    ''' <summary>
    ''' Set by cmbCondition_SelectedIndexChanged for Between and NotBetween. While it is True,
    ''' GetConditionValues converts and stores Value2; otherwise it sets Value2 to Nothing.
    ''' </summary>
    Private twoValues As Boolean
    ''' <summary>
    ''' Rule currently loaded in the editor, or Nothing when no row is selected; handlers that test
    ''' it for Nothing change no rule in that case.
    ''' </summary>
    Private mActiveCondition As GridExFunctions.myGridEXFormatCondition
    Private m_LastFilterType As String = ""
    ''' <summary>
    ''' Grid row to select when the form opens; zero keeps the grid's own position.
    ''' </summary>
    Private m_CurrentRow As Integer = 0
    ''' <summary>
    ''' First visible grid row when the form opens; zero keeps the grid's own scroll position.
    ''' </summary>
    Private m_FirstRow As Integer = 0
    ''' <summary>
    ''' Preferences read by PopulateCombos to build the names shown in the target-column combo.
    ''' </summary>
    Private PreferencesTLP As Preferences_TaskList

#End Region

#Region "Properties"
    ''' <summary>
    ''' Assigning through this property, rather than the field, is what keeps edits: the old rule
    ''' receives the editor values before the new one is loaded. Assigning the same rule again
    ''' returns at once, so the controls are not reloaded over text typed but not yet copied.
    ''' </summary>
    Private Property ActiveCondition() As GridExFunctions.myGridEXFormatCondition
        Get
            Return mActiveCondition
        End Get
        Set(ByVal value As GridExFunctions.myGridEXFormatCondition)
            If value Is mActiveCondition Then Return

            If mActiveCondition IsNot Nothing Then
                ' The switch goes ahead whatever GetConditionValues returns. A conversion failure
                ' returns early, so the old rule keeps its earlier values for the fields that call
                ' had not yet copied.
                GetConditionValues()
            End If

            mActiveCondition = value
            ' Loads the new rule into the controls, or clears and disables the editor when the new
            ' value is Nothing.
            OnActiveConditionChanged()
        End Set
    End Property
    ''' <summary>
    ''' Must be set before ShowFormatConditionsForm and before uiBtnAdd is used. Every loop and cast
    ''' in the form treats its items as myGridEXFormatCondition.
    ''' </summary>
    Property AryConditions() As ArrayList
        Get
            Return m_AryConditions
        End Get
        Set(ByVal Value As ArrayList)
            m_AryConditions = Value
        End Set
    End Property
    ''' <summary>
    ''' Read only by uiBtnAdd_Click, which takes the new rule's column from its root table.
    ''' </summary>
    Property oGrid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
        End Set
    End Property
    ''' <summary>
    ''' Its first table must have every column name written in SaveFilterConditions.
    ''' </summary>
    Property oDataSetRule() As DataSet
        Get
            Return m_DataSetRule
        End Get
        Set(ByVal Value As DataSet)
            m_DataSetRule = Value
        End Set
    End Property
    ''' <summary>
    ''' File path for the saved rules; each save overwrites it.
    ''' </summary>
    Property TableNameRule() As String
        Get
            Return m_TableNameRule
        End Get
        Set(ByVal Value As String)
            m_TableNameRule = Value
        End Set
    End Property
    ''' <summary>
    ''' Read once by ShowFormatConditionsForm; the form never writes the user's later selection back
    ''' to it.
    ''' </summary>
    Property CurrentRow() As Integer
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal Value As Integer)
            m_CurrentRow = Value
        End Set
    End Property
    ''' <summary>
    ''' Read once by ShowFormatConditionsForm and applied only when nonzero.
    ''' </summary>
    Property FirstRow() As Integer
        Get
            Return m_FirstRow
        End Get
        Set(ByVal Value As Integer)
            m_FirstRow = Value
        End Set
    End Property
#End Region

#Region "Sub & Functions"

    ''' <summary>
    ''' Stores the preferences that PopulateCombos reads when it runs later.
    ''' </summary>
    Friend Sub New(ByVal PreferencesTLP As Preferences_TaskList)
        MyBase.New()
        InitializeComponent()
        Me.PreferencesTLP = PreferencesTLP
    End Sub

    ''' <summary>
    ''' Prepares the editor for the given table and shows it modally; it returns only after the
    ''' dialog closes. Setup order matters: the combos must be filled before any rule is loaded,
    ''' because loading selects combo items by value.
    ''' </summary>
    Sub ShowFormatConditionsForm(ByVal table As GridEXTable)
        Try
            mTable = table
            PopulateCombos()
            ' An empty data member binds the ArrayList itself, so each grid record's DataRow is
            ' one rule object.
            jsgConditions.SetDataBinding(AryConditions, "")
            ' The row is moved while SelectionChanged is not yet handled, so this positioning
            ' loads no rule. The next call then shows the editor in its empty, disabled state.
            jsgConditions.Row = -3
            OnActiveConditionChanged()
            ' Attached only here, so that moving to CurrentRow below goes through
            ' jsgConditions_SelectionChanged and loads that rule into the editor.
            AddHandler jsgConditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged
            If CurrentRow <> 0 Then
                jsgConditions.Row = CurrentRow
            End If
            If FirstRow <> 0 Then
                jsgConditions.FirstRow = FirstRow
            End If
            ' Blocks until the dialog is closed by the close button or another close path.
            Me.ShowDialog()

        Catch ex As System.ArgumentException
            ' Only ArgumentException is caught here; any other exception from setup reaches the
            ' caller.
            LogError.Write(ex, "frmRules2:ShowFormatConditionsForm")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the boxed enum values in the order Enum.GetValues returns them, after any items already
    ''' present. Because the items are enum values rather than strings, SelectedItem can be cast
    ''' straight back to the enum type and can be set from an enum value.
    ''' </summary>
    Private Sub PopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As Type)

        Dim values As Array = [Enum].GetValues(enumType)
        For Each value As Object In values
            combo.Items.Add(value)
        Next
    End Sub

    ''' <summary>
    ''' Fills the test-column combo from columns offered in the field chooser and the target-column
    ''' combo from visible columns, then fills the three enum combos. An exception before the enum
    ''' combos are reached skips all the remaining filling and is only logged.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim column As GridEXColumn
        Dim pullContactFields As Boolean
        Dim displayContactFields As String
        Try

            ' Contact fields are pulled only when the stored preference equals "TRUE"; any other
            ' value turns it off.
            pullContactFields = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
            ' Upper-cased so the name lookup below sees one spelling whatever case the preference
            ' was stored in.
            displayContactFields = PreferencesTLP.GetValue("DisplayContactFields").ToString().ToUpper()

            'populate the desired columns
            Dim columnSort As GridEx.Sorting.ColumnCaptionSort = New GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)

            Dim combinedColumns As ArrayList = New ArrayList()

            ' Each column is wrapped so the combo's Value is the GridEXColumn itself and its Name
            ' is the column caption.
            For Each column In mTable.Columns
                If column.ShowInFieldChooser Then
                    combinedColumns.Add(New Classes.Objects.ObjectNamed(column, column.Caption))
                End If
            Next
            'Sort and apply the datasource
            Dim rootCultureInfo As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
            Dim ruleNameSort As New GridEx.Sorting.ColumnNameSort(rootCultureInfo.CompareInfo, System.Globalization.CompareOptions.StringSort)
            ' Sorted with the ColumnNameSort comparer, using invariant-culture string-sort rules,
            ' so the order does not depend on the user's locale.
            combinedColumns.Sort(ruleNameSort)
            cmbFields.DataSource = combinedColumns
            cmbFields.ValueMember = "Value"
            cmbFields.DisplayMember = "Name"

            Dim combinedColumns2 As ArrayList = New ArrayList()

            Dim i As Integer
            ' Walks the columns by display position, not collection order, and keeps only visible
            ' ones. The target list therefore follows the grid's on-screen order and is not
            ' sorted.
            For i = 0 To mTable.Columns.Count - 1
                column = mTable.Columns.GetColumnInPosition(i)

                If column.Visible = True Then ' Rule Column should only show visible columns
                    ' The shown name depends on the two contact-field preferences read above.
                    combinedColumns2.Add(New Classes.Objects.ObjectNamed(column, GridEx.Sorting.GetColumnFriendlyName(column, pullContactFields, displayContactFields)))
                End If
            Next

            'Apply the datasource
            cmbFieldsSelect.DataSource = combinedColumns2
            cmbFieldsSelect.ValueMember = "Value"
            cmbFieldsSelect.DisplayMember = "Name"

            ' Each enum combo is filled in its own Try, so a failure in one does not stop the
            ' others.
            Try
                PopulateEnumCombo(cmbCondition, GetType(Janus.Windows.GridEX.ConditionOperator))
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbCondition")
            End Try

            Try
                PopulateEnumCombo(cmbItemBkgStyle, GetType(Janus.Windows.GridEX.BackgroundGradientMode))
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
    ''' Rebuilds the rule table from scratch on every call. Rules removed from the list therefore
    ''' disappear from the file, and row order follows list order.
    ''' </summary>
    Private Sub SaveFilterConditions()
        Try
            ' Pending editor values are pulled into the active rule first. Without this, the
            ' last edits would not reach the file. A value that fails to convert stops the save.
            If Not GetConditionValues() Then Exit Sub
            ' Reloads the controls from the rule so they show the converted values; for a numeric
            ' column, " 12 " typed in txtValue1 reappears as "12". It also disables uiBtnSave.
            OnActiveConditionChanged()
            Dim dt As DataTable = oDataSetRule.Tables(0)
            ' Cleared first so the table ends with exactly one row per rule. An exception part-way
            ' through leaves it partly filled and skips the WriteXml below.
            dt.Clear()
            Dim r As DataRow
            If Not AryConditions Is Nothing Then
                For Each fc As GridExFunctions.myGridEXFormatCondition In AryConditions
                    r = dt.NewRow

                    r.Item("AllowMerge") = fc.AllowMerge
                    r.Item("Column2") = fc.Column.Key
                    ' Operators are stored as fixed text codes; for example, BeginsWith is written
                    ' as "10" and Between as "6". An operator not listed here leaves the column at
                    ' the new row's default.
                    Select Case fc.ConditionOperator
                        Case Janus.Windows.GridEX.ConditionOperator.Equal
                            r.Item("ConditionOperator") = "0"
                        Case Janus.Windows.GridEX.ConditionOperator.NotEqual
                            r.Item("ConditionOperator") = "1"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThan
                            r.Item("ConditionOperator") = "2"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo
                            r.Item("ConditionOperator") = "3"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThan
                            r.Item("ConditionOperator") = "4"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo
                            r.Item("ConditionOperator") = "5"
                        Case Janus.Windows.GridEX.ConditionOperator.Between
                            r.Item("ConditionOperator") = "6"
                        Case Janus.Windows.GridEX.ConditionOperator.NotBetween
                            r.Item("ConditionOperator") = "7"
                        Case Janus.Windows.GridEX.ConditionOperator.Contains
                            r.Item("ConditionOperator") = "8"
                        Case Janus.Windows.GridEX.ConditionOperator.NotContains
                            r.Item("ConditionOperator") = "9"
                        Case Janus.Windows.GridEX.ConditionOperator.BeginsWith
                            r.Item("ConditionOperator") = "10"
                        Case Janus.Windows.GridEX.ConditionOperator.EndsWith
                            r.Item("ConditionOperator") = "11"
                        Case Janus.Windows.GridEX.ConditionOperator.IsNull
                            r.Item("ConditionOperator") = "12"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsNull
                            r.Item("ConditionOperator") = "13"
                        Case Janus.Windows.GridEX.ConditionOperator.IsEmpty
                            r.Item("ConditionOperator") = "14"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
                            r.Item("ConditionOperator") = "15"
                    End Select

                    r.Item("isEnabled") = fc.Enabled
                    ' This column receives the key of the rule's Column, and only when
                    ' FilterCondition is set.
                    If Not fc.FilterCondition Is Nothing Then
                        r.Item("FilterCondition") = fc.Column.Key
                    End If
                    r.Item("FormatStyle_Appearance") = fc.FormatStyle.Appearance.ToString
                    ' Colors are stored as ARGB integers, so a color round-trips by value rather
                    ' than by name.
                    r.Item("FormatStyle_BackColor") = fc.FormatStyle.BackColor.ToArgb
                    r.Item("FormatStyle_BackColorGradient") = fc.FormatStyle.BackColorGradient.ToArgb
                    r.Item("FormatStyle_BackgroundGradientMode") = fc.FormatStyle.BackgroundGradientMode
                    r.Item("FormatStyle_Blend") = fc.FormatStyle.Blend
                    r.Item("FormatStyle_BlendGradient") = fc.FormatStyle.BlendGradient
                    ' A rule with no Font, such as one just added, raises on Name. The exception
                    ' is swallowed, and both font columns keep the new row's default.
                    Try
                        r.Item("FormatStyle_Font") = fc.FormatStyle.Font.Name
                        r.Item("FormatStyle_FontSize") = fc.FormatStyle.Font.Size
                    Catch ex As Exception
                    End Try
                    ' Empty is written as False, so the file holds only two states for each font
                    ' flag.
                    Select Case fc.FormatStyle.FontBold
                        Case Janus.Windows.GridEX.TriState.False
                            r.Item("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.True
                            r.Item("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            r.Item("FormatStyle_FontBold") = False
                    End Select
                    Select Case fc.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.False
                            r.Item("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.True
                            r.Item("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            r.Item("FormatStyle_FontItalic") = False
                    End Select
                    Select Case fc.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.False
                            r.Item("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.True
                            r.Item("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            r.Item("FormatStyle_FontStrikeout") = False
                    End Select
                    Select Case fc.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.False
                            r.Item("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.True
                            r.Item("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.Empty
                            r.Item("FormatStyle_FontUnderline") = False
                    End Select
                    r.Item("FormatStyle_ForeColor") = fc.FormatStyle.ForeColor.ToArgb
                    r.Item("FormatStyle_Key") = fc.FormatStyle.Key
                    r.Item("Key") = fc.Key
                    ' A rule without a single target column leaves this column at its default.
                    If Not fc.TargetColumn Is Nothing Then
                        r.Item("TargetColumn") = fc.TargetColumn.Key
                    End If
                    ' Values are written as text whatever their converted type.
                    r.Item("Value1") = CType(fc.Value1, String)
                    r.Item("Value2") = CType(fc.Value2, String)
                    r.Item("FilterType") = fc.FilterType
                    r.Item("FilterDateFrom") = fc.FilterDateFrom
                    r.Item("FilterDateTo") = fc.FilterDateTo
                    r.Item("FilterNumeric") = fc.FilterNumeric
                    r.Item("FilterString") = fc.FilterString
                    dt.Rows.Add(r)
                Next
            End If
            ' WriteSchema puts the table schema in the file along with the rows.
            oDataSetRule.WriteXml(TableNameRule, XmlWriteMode.WriteSchema)
            ' Shows the rule again after the write, leaving uiBtnSave disabled.
            OnActiveConditionChanged()

        Catch ex As Exception
            LogError.Write(ex, "SaveFilterConditions")
        End Try
    End Sub
    ''' <summary>
    ''' Paints the label as a solid swatch by giving text and background the same color; an empty
    ''' color shows as gray on white. A color built from an unnamed ARGB value takes its hex value
    ''' as Name, so a zero value is named "0" and is shown as black rather than transparent.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal targetLabel As Label, ByVal labelColor As Color)
        Try
            If labelColor.IsEmpty Then
                targetLabel.BackColor = Color.White
                targetLabel.ForeColor = Color.Gray
            Else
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
    ''' Copies the active rule into the editor controls, or clears and disables the editor when
    ''' there is none. Setting the controls raises their change handlers, and several of them write
    ''' back into the rule and enable uiBtnSave. That is why the button is disabled as the very last
    ''' step.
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

                ' White is passed, not an empty color, so these swatches show plain white rather
                ' than gray on white.
                SetColorToLabel(lblTextColor, Color.White)
                SetColorToLabel(lblBkgColor1, Color.White)
                SetColorToLabel(lblBkgColorTop, Color.White)
                SetColorToLabel(lblBkgColor2, Color.White)

            Else

                groupConditionCriteria.Enabled = True
                groupConditionRuleName.Enabled = True
                groupConditionColor.Enabled = True

                ' Setting Text raises txtName_TextChanged, which writes the same Key back to the
                ' rule and refreshes the grid.
                txtName.Text = mActiveCondition.Key
                If mActiveCondition.Column Is Nothing Then
                    cmbFields.SelectedIndex = -1
                Else
                    Dim item As Object
                    ' Selects the combo item whose wrapped column key matches the rule's column.
                    ' When no item matches, the previous selection stays.
                    For Each item In cmbFields.Items
                        If CType(CType(item, Classes.Objects.ObjectNamed).Value, GridEXColumn).Key Is mActiveCondition.Column.Key Then
                            cmbFields.SelectedItem = item
                            Exit For
                        End If
                    Next
                End If

                ' A Nothing TargetColumn is shown as chkColumnsAll checked, and any target column
                ' unchecks it. The check change raises chkColumnsAll_CheckedChanged.
                If mActiveCondition.TargetColumn Is Nothing Then
                    cmbFieldsSelect.SelectedIndex = -1
                    chkColumnsAll.CheckState = CheckState.Checked
                Else
                    ' Works through ValueMember "Value", selecting the item that wraps this
                    ' column.
                    cmbFieldsSelect.SelectedValue = mActiveCondition.TargetColumn
                    chkColumnsAll.CheckState = CheckState.Unchecked
                End If

                ' Matches because the combo items are boxed ConditionOperator values added by
                ' PopulateEnumCombo.
                cmbCondition.SelectedItem = mActiveCondition.ConditionOperator

                'Boolean field criteria
                Try
                    ' Boolean rules keep their choice text in Value2. Any exception here is
                    ' ignored so the rest of the rule still loads.
                    cmbConditionBoolean.SelectedItem = mActiveCondition.Value2
                Catch ex As Exception
                End Try

                cmbItemBkgStyle.SelectedItem = mActiveCondition.FormatStyle.BackgroundGradientMode
                cmbAppearence.SelectedItem = mActiveCondition.FormatStyle.Appearance

                ' For a Boolean rule both boxes show the chosen text, since GetConditionValues
                ' stores it in both values.
                txtValue1.Text = CType(mActiveCondition.Value1, String)
                TxtValue2.Text = CType(mActiveCondition.Value2, String)

                SetColorToLabel(lblTextColor, mActiveCondition.FormatStyle.ForeColor)
                SetColorToLabel(lblBkgColor1, mActiveCondition.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColorTop, mActiveCondition.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColor2, mActiveCondition.FormatStyle.BackColorGradient)

                'Font Options
                ' A rule without a font, such as one just added, keeps the shown font.
                If mActiveCondition.FormatStyle.Font IsNot Nothing Then
                    ' Bold, italic, strikeout and underline live in separate TriState flags, not
                    ' in the stored Font, and only True adds a style. For example, FontBold True
                    ' and FontItalic Empty give FontStyle.Bold alone.
                    Dim fontStyleToShow As FontStyle = FontStyle.Regular
                    If mActiveCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
                    If mActiveCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
                    If mActiveCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
                    If mActiveCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
                    lblRowsFont.Font = New Font(mActiveCondition.FormatStyle.Font.Name, mActiveCondition.FormatStyle.Font.Size, fontStyleToShow)
                    lblRowsFont.Text = mActiveCondition.FormatStyle.Font.Size.ToString & " pt. " & mActiveCondition.FormatStyle.Font.Name
                End If

                ' Any FilterType other than "DATE", including "VALUE", "BOOLEAN" or Nothing,
                ' selects radValue. Checking a radio raises its CheckedChanged handler, which
                ' calls ConditionOptions.
                Select Case mActiveCondition.FilterType
                    Case "DATE"
                        radDateRange.Checked = True
                    Case Else
                        radValue.Checked = True
                End Select
                txtDateTo.Text = mActiveCondition.FilterDateTo.ToString
            End If
            uiBtnSave.Enabled = False
        Catch ex As Exception
            LogError.Write(ex, "OnActiveConditionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the editor controls into the active rule. It returns False when a typed value cannot
    ''' be converted to the column's type, after telling the user and focusing the box. With no
    ''' active rule it returns True and does nothing. An unexpected exception, for example when no
    ''' test column is selected, is logged, and the function then ends without a Return and yields
    ''' False.
    ''' </summary>
    Private Function GetConditionValues() As Boolean
        Try
            If Not mActiveCondition Is Nothing Then
                ' SelectedValue is the wrapped GridEXColumn through ValueMember "Value"; it is
                ' converted implicitly from Object.
                Dim fields As Janus.Windows.GridEX.GridEXColumn = cmbFields.SelectedValue
                Dim fieldsSelect As New Janus.Windows.GridEX.GridEXColumn

                ' Ends as Nothing while chkColumnsAll is checked, so the rule then has no single
                ' target column.
                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    fieldsSelect = cmbFieldsSelect.SelectedValue
                Else
                    fieldsSelect = Nothing
                End If
                ' The Type.Name of System.Boolean is "Boolean", which upper-cases to "BOOLEAN";
                ' only such columns take this path.
                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    'Boolean field criteria
                    Me.mActiveCondition.FilterType = "BOOLEAN"
                    ' The chosen text goes into both values and drives the operator below; "IsNot
                    ' FALSE", for example, gives NotEqual. Text outside the six cases leaves the
                    ' operator as it was.
                    mActiveCondition.Value1 = Me.cmbConditionBoolean.Text
                    mActiveCondition.Value2 = Me.cmbConditionBoolean.Text
                    Select Case mActiveCondition.Value2.ToString
                        Case "Is TRUE"
                            mActiveCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal
                        Case "Is FALSE"
                            mActiveCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal
                        Case "IsNot TRUE"
                            mActiveCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotEqual
                        Case "IsNot FALSE"
                            mActiveCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotEqual
                        Case "Is NULL"
                            mActiveCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.IsNull
                        Case "IsNot NULL"
                            mActiveCondition.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotIsNull
                    End Select
                Else
                    ' The value boxes are read only while radValue is checked. With radDateRange
                    ' checked, Value1 and Value2 keep what the rule already had.
                    If radValue.Checked Then
                        Try
                            ' The trimmed text is converted to the column's type. For an Int32
                            ' column " 12 " becomes 12, while "abc" throws and reaches the Catch
                            ' below.
                            Dim value1 As Object = Convert.ChangeType(txtValue1.Text.Trim(), fields.Type)

                            ' This tests the operator now picked in cmbCondition, which is copied
                            ' into the rule below.
                            If CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator) = Janus.Windows.GridEX.ConditionOperator.Contains Then
                                ' An empty Contains value is replaced by the placeholder text,
                                ' which then becomes Value1, and the method goes on to return
                                ' True.
                                If value1.ToString = String.Empty Then
                                    MessageBox.Show("You must enter a value for this rule condition.                           ", "I-Tasks/Activities", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    txtValue1.Text = "Enter value here"
                                    value1 = txtValue1.Text
                                    txtValue1.Focus()
                                    txtValue1.SelectionStart = txtValue1.Text.Length
                                    txtValue1.ScrollToCaret()
                                End If
                            End If
                            mActiveCondition.Value1 = value1
                        Catch
                            MessageBox.Show("Value 1 is not valid.", "I-Tasks/Activities")
                            txtValue1.Focus()
                            txtValue1.SelectionStart = txtValue1.Text.Length
                            txtValue1.ScrollToCaret()
                            Return False
                        End Try

                        ' True only for Between and NotBetween, as set when the operator combo
                        ' changes.
                        If twoValues Then
                            Try
                                Dim value2 As Object = Convert.ChangeType(TxtValue2.Text.Trim(), fields.Type)
                                mActiveCondition.Value2 = value2
                            Catch
                                MessageBox.Show("Value 2 is not valid.", "I-Tasks/Activities")
                                TxtValue2.SelectionStart = 0
                                TxtValue2.ScrollToCaret()
                                Return False
                            End Try
                        Else
                            mActiveCondition.Value2 = Nothing
                        End If
                    End If

                    ' Taken from cmbCondition in date mode as well as value mode.
                    mActiveCondition.ConditionOperator = CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator)
                    ' With neither radio checked, FilterType is left unchanged.
                    If radDateRange.Checked Then
                        mActiveCondition.FilterType = "DATE"
                    Else
                        If radValue.Checked Then
                            mActiveCondition.FilterType = "VALUE"
                        End If
                    End If
                    ' Val reads the leading number in the text: "30" and "30 days" both give 30,
                    ' and text without a leading number gives 0.
                    mActiveCondition.FilterDateTo = Val(txtDateTo.Text)
                End If


                ' These run on both paths, so Boolean rules also receive the name, columns and
                ' style choices here.
                mActiveCondition.Key = txtName.Text
                mActiveCondition.Column = fields
                mActiveCondition.TargetColumn = fieldsSelect
                mActiveCondition.FormatStyle.BackgroundGradientMode = CType(cmbItemBkgStyle.SelectedItem, BackgroundGradientMode)
                mActiveCondition.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)

            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "GetConditionValues")
        End Try
    End Function

    ''' <summary>
    ''' Shows each rule's Enabled flag as the row checkbox; group and header rows are skipped.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = (CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition)).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the row checkbox back to the rule's Enabled flag when the grid commits the record.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Try
            Dim r As GridEXRow = jsgConditions.GetRow
            CType(DirectCast(r.DataRow, GridExFunctions.myGridEXFormatCondition), GridExFunctions.myGridEXFormatCondition).Enabled = r.IsChecked

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try
    End Sub
    ''' <summary>
    ''' Attached in ShowFormatConditionsForm, not through Handles. Assigning ActiveCondition saves
    ''' the editor into the previous rule and loads the new one. EnableConditions runs afterwards,
    ''' so its settings override what the radio handlers enabled while the rule loaded.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim r As GridEXRow = jsgConditions.GetRow
            If Not IsNothing(r) Then
                ActiveCondition = DirectCast(r.DataRow, GridExFunctions.myGridEXFormatCondition)

                ' Only rules stored with FilterType "BOOLEAN" get the Boolean editor; every other
                ' FilterType gets the operator editor.
                If mActiveCondition.FilterType.ToUpper = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If
            Else
                ' With no current row, the previous rule still receives the editor values through
                ' the setter before the editor is cleared.
                ActiveCondition = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Each record is drawn with a style built from its rule's FormatStyle, so the list previews
    ''' how each rule will look.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim ft As GridExFunctions.myGridEXFormatCondition = DirectCast(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition)
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(ft.FormatStyle)
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try

    End Sub
    ''' <summary>
    ''' Only the selector column changes Enabled, and it writes to the active rule, the one the
    ''' selection handler last loaded. Any cell edit marks unsaved changes.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles jsgConditions.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                ActiveCondition.Enabled = jsgConditions.GetRow.IsChecked

            End If
            uiBtnSave.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_CellValueChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Switches between date-range and value entry: 1 enables the date controls, 2 enables
    ''' txtValue1, and 3 disables the whole criteria group. Any other number disables both sets and
    ''' leaves the group as it was. Both radios are re-enabled every time; for Boolean rules
    ''' EnableConditions disables them again when it runs later.
    ''' </summary>
    Private Sub ConditionOptions(ByVal Condition As Integer)

        Try

            Dim dateEnabled As Boolean = False
            Dim valueEnabled As Boolean = False

            Select Case Condition
                Case 1
                    dateEnabled = True
                    Me.groupConditionCriteria.Enabled = True
                Case 2
                    valueEnabled = True
                    Me.groupConditionCriteria.Enabled = True

                Case 3
                    Me.groupConditionCriteria.Enabled = False
            End Select

            lblCurrentDate.Enabled = dateEnabled
            lblFuture.Enabled = dateEnabled
            txtDateTo.Enabled = dateEnabled

            txtValue1.Enabled = valueEnabled
            radDateRange.Enabled = True
            radValue.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "ConditionOptions")
        End Try
    End Sub
    ''' <summary>
    ''' Closes without calling SaveFilterConditions, so edits stay only in the in-memory rules.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        '  Remove active 
        Try
            ' AllowDelete is switched off for the delete and switched on again after it.
            jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            ' Clearing the active rule first puts the editor values into the rule being removed
            ' and empties the editor before its row is deleted.
            ActiveCondition = Nothing
            jsgConditions.Delete()
            jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' Refresh redraws the list so the saved names and styles show.
        SaveFilterConditions()
        jsgConditions.Refresh()
        uiBtnSave.Enabled = False
    End Sub
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' Closing always writes the file, whether or not anything changed. A value that fails
        ' validation keeps the dialog open; the button's own Cancel result would close it.
        If Not GetConditionValues() Then
            Me.DialogResult = DialogResult.None
            Return
        End If
        ' SaveFilterConditions runs GetConditionValues again. Close follows whether or not the
        ' write succeeded, since save errors are only logged.
        SaveFilterConditions()
        Me.Close()
    End Sub
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        '   Add new 
        Dim FormatCondition As New GridExFunctions.myGridEXFormatCondition(Color.Black)
        ' Requires oGrid to be set with at least two root columns, because the new rule tests the
        ' column at index 1.
        FormatCondition.Column = m_Grid.RootTable.Columns(1)
        FormatCondition.Key = "Untitled"
        AryConditions.Add(FormatCondition)
        ' Refetch makes the grid pick up the item added to the bound list.
        jsgConditions.Refetch()
        ' The new rule is the last record: with three existing rules RecordCount becomes 4 and Row
        ' is set to 3.
        jsgConditions.Row = jsgConditions.RecordCount - 1
        jsgConditions.Focus()
        txtName.Focus()
        uiBtnSave.Enabled = True
    End Sub
    Private Sub cmbConditionBoolean_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbConditionBoolean.SelectedIndexChanged

        uiBtnSave.Enabled = True

    End Sub
    ''' <summary>
    ''' Between and NotBetween need two values, so the second box appears and the first narrows from
    ''' 168 to 84 so both fit. twoValues then tells GetConditionValues to convert Value2.
    ''' </summary>
    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCondition.SelectedIndexChanged

        ' A cleared selection keeps the previous layout and twoValues.
        If Not cmbCondition.SelectedItem Is Nothing Then
            Dim CurrentConditionOperator As Janus.Windows.GridEX.ConditionOperator = CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator)

            Select Case CurrentConditionOperator

                Case Janus.Windows.GridEX.ConditionOperator.Between, Janus.Windows.GridEX.ConditionOperator.NotBetween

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
    ''' Any FieldType other than "BOOLEAN" gets the operator editor.
    ''' </summary>
    Private Sub EnableConditions(ByVal FieldType As String)

        Select Case FieldType
            Case "BOOLEAN"
                Me.cmbConditionBoolean.Visible = True
                Me.cmbCondition.Visible = False
                radDateRange.Enabled = False
                radValue.Enabled = False
                txtValue1.Enabled = False
                TxtValue2.Enabled = False
                txtDateTo.Enabled = False
                lblCurrentDate.Enabled = False
                lblFuture.Enabled = False
            Case Else '"STRING"
                Me.cmbConditionBoolean.Visible = False
                Me.cmbCondition.Visible = True
                radDateRange.Enabled = True
                radValue.Enabled = True
                txtValue1.Enabled = True
                TxtValue2.Enabled = True
                txtDateTo.Enabled = True
                lblCurrentDate.Enabled = True
                lblFuture.Enabled = True
        End Select

    End Sub
    ''' <summary>
    ''' Picking a Boolean column swaps in the Boolean choice combo. Any other column shows the
    ''' operator combo, which is enabled only while a rule is active.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFields.SelectedIndexChanged

        Try
            If Not cmbFields.SelectedItem Is Nothing Then

                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    'Boolean field criteria
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")

                    Dim enableOperators As Boolean

                    If mActiveCondition Is Nothing Then
                        enableOperators = False
                        cmbCondition.SelectedItem = Nothing
                    Else
                        enableOperators = True
                        ' An empty operator selection is filled from the rule, so a field change
                        ' does not leave the combo blank.
                        If cmbCondition.SelectedItem Is Nothing Then
                            cmbCondition.SelectedItem = mActiveCondition.ConditionOperator
                        End If
                    End If

                    txtValue1.Enabled = enableOperators
                    cmbCondition.Enabled = enableOperators
                    lblCondition.Enabled = enableOperators

                End If
            Else
                cmbCondition.SelectedItem = Nothing
            End If

        Catch ex As Exception
            LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try
        ' Outside the Try, so the button is enabled even when the handler fails.
        uiBtnSave.Enabled = True

    End Sub
    ''' <summary>
    ''' Gradient mode and appearance go straight into the active rule's style, unlike values and
    ''' operator, which wait for GetConditionValues.
    ''' </summary>
    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbItemBkgStyle.SelectedIndexChanged
        If Not mActiveCondition Is Nothing Then
            mActiveCondition.FormatStyle.BackgroundGradientMode = CType(cmbItemBkgStyle.SelectedItem, BackgroundGradientMode)

            uiBtnSave.Enabled = True

        End If

    End Sub
    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAppearence.SelectedIndexChanged
        If Not mActiveCondition Is Nothing Then
            mActiveCondition.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)

            uiBtnSave.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' The name is written to the rule on each keystroke and the grid refreshed, so the list shows
    ''' the new name at once.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If Not mActiveCondition Is Nothing Then
            ActiveCondition.Key = txtName.Text
            jsgConditions.Refresh()

            uiBtnSave.Enabled = True

        End If
    End Sub
    '   Text Color
    Private Sub TextColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTextColor.Click, btnTextColor.Click
        ' Handles both the swatch label and the button. There is no Nothing check, so an active
        ' rule is required. An empty fore color opens the dialog on white.
        If mActiveCondition.FormatStyle.ForeColor.IsEmpty Then
            cldStyle.Color = Color.White
        Else
            cldStyle.Color = mActiveCondition.FormatStyle.ForeColor
        End If

        ' On OK the color also goes to the font preview label, so the preview text shows in the
        ' chosen color.
        If cldStyle.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            mActiveCondition.FormatStyle.ForeColor = cldStyle.Color
            lblRowsFont.ForeColor = cldStyle.Color
            SetColorToLabel(lblTextColor, mActiveCondition.FormatStyle.ForeColor)
        End If
        ' Enabled even when the dialog was cancelled.
        uiBtnSave.Enabled = True

    End Sub

    '   Background Color
    Private Sub BackColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBkgColor1.Click, lblBkgColorTop.Click, btnBkgColor1.Click
        ' Requires an active rule, as there is no Nothing check. BackColor is shown in both the
        ' top swatch and the first swatch.
        cldStyle.Color = mActiveCondition.FormatStyle.BackColor
        If cldStyle.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            mActiveCondition.FormatStyle.BackColor = cldStyle.Color

            SetColorToLabel(lblBkgColor1, mActiveCondition.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColorTop, mActiveCondition.FormatStyle.BackColor)
        End If
        uiBtnSave.Enabled = True
    End Sub

    '   Background Color 2
    Private Sub BackColor2Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click
        ' The gradient color has its own swatch and is saved separately as BackColorGradient.
        cldStyle.Color = mActiveCondition.FormatStyle.BackColorGradient
        If cldStyle.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            mActiveCondition.FormatStyle.BackColorGradient = cldStyle.Color
            SetColorToLabel(lblBkgColor2, mActiveCondition.FormatStyle.BackColorGradient)
        End If
        uiBtnSave.Enabled = True
    End Sub
    '   Font Row
    Private Sub btnRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRowsFont.Click
        ' The dialog starts from the preview font, which OnActiveConditionChanged built from the
        ' rule's name, size and flags.
        FontDialog1.Font = lblRowsFont.Font
        FontDialog1.ShowColor = False
        If FontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            lblRowsFont.Font = FontDialog1.Font

            lblRowsFont.Font = FontDialog1.Font
            lblRowsFont.Text = FontDialog1.Font.Size.ToString & " pt. " & FontDialog1.Font.Name
            mActiveCondition.FormatStyle.Font = FontDialog1.Font
            ' The stored Font keeps only name and size, and this assignment replaces the one
            ' above; the style bits go into the TriState flags. Picking Arial 10 pt bold italic
            ' stores Font Arial 10 regular, with FontBold and FontItalic True and the other two
            ' False.
            mActiveCondition.FormatStyle.Font = New Font(FontDialog1.Font.Name, FontDialog1.Font.Size)
            mActiveCondition.FormatStyle.FontSize = FontDialog1.Font.Size
            mActiveCondition.FormatStyle.FontBold = IIf(FontDialog1.Font.Bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False)
            mActiveCondition.FormatStyle.FontItalic = IIf(FontDialog1.Font.Italic, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False)
            mActiveCondition.FormatStyle.FontStrikeout = IIf(FontDialog1.Font.Strikeout, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False)
            mActiveCondition.FormatStyle.FontUnderline = IIf(FontDialog1.Font.Underline, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False)
        End If
        uiBtnSave.Enabled = True
    End Sub
    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFieldsSelect.SelectedIndexChanged

        If Not mActiveCondition Is Nothing Then

            ' With chkColumnsAll checked, this newly created column is what gets stored;
            ' GetConditionValues later sets TargetColumn to Nothing in that state.
            Dim fieldsSelect As New Janus.Windows.GridEX.GridEXColumn

            If chkColumnsAll.CheckState = CheckState.Unchecked Then
                fieldsSelect = CType(cmbFieldsSelect.SelectedValue, Janus.Windows.GridEX.GridEXColumn)

            End If
            mActiveCondition.TargetColumn = fieldsSelect
            uiBtnSave.Enabled = True

        End If

    End Sub
    ''' <summary>
    ''' Unchecking takes the target from cmbFieldsSelect, while checking leaves TargetColumn as it
    ''' is until GetConditionValues clears it. The target combo is usable only while the box is
    ''' unchecked.
    ''' </summary>
    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkColumnsAll.CheckedChanged
        If Not mActiveCondition Is Nothing Then
            If chkColumnsAll.Checked = False Then

                Dim fieldsSelect As New Janus.Windows.GridEX.GridEXColumn

                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    fieldsSelect = CType(cmbFieldsSelect.SelectedValue, Janus.Windows.GridEX.GridEXColumn)

                End If
                mActiveCondition.TargetColumn = fieldsSelect
            End If
            cmbFieldsSelect.Enabled = chkColumnsAll.Checked = False
            uiBtnSave.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Runs on checking and on unchecking alike, and always passes 1.
    ''' </summary>
    Private Sub radDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDateRange.CheckedChanged

        ConditionOptions(1)

        uiBtnSave.Enabled = True

    End Sub
    Private Sub radValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radValue.CheckedChanged
        ' Runs on checking and on unchecking alike, and always passes 2.
        ConditionOptions(2)
        uiBtnSave.Enabled = True

    End Sub
    ''' <summary>
    ''' Typing only marks unsaved changes; the text reaches the rule through GetConditionValues as a
    ''' number read by Val.
    ''' </summary>
    Private Sub txtDateTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDateTo.TextChanged

        uiBtnSave.Enabled = True

    End Sub
    ''' <summary>
    ''' Marks unsaved changes only; the text is converted and stored when GetConditionValues runs.
    ''' </summary>
    Private Sub txtValue1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue1.TextChanged

        uiBtnSave.Enabled = True

    End Sub
    ''' <summary>
    ''' Marks unsaved changes only; the text is stored only while twoValues is True.
    ''' </summary>
    Private Sub TxtValue2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtValue2.TextChanged

        uiBtnSave.Enabled = True

    End Sub
    ''' <summary>
    ''' Clicking the preview only marks unsaved changes; the font itself is set through btnRowsFont.
    ''' </summary>
    Private Sub lblRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRowsFont.Click

        uiBtnSave.Enabled = True

    End Sub

#End Region

End Class
