' This code is a modal dialog that edits a list of conditional row-formatting rules for a grid and
' saves them to an XML file. The caller sets AryConditions, oGrid, oDataSetRule, TableNameRule
' and, if wanted, CurrentRow and FirstRow, then calls ShowFormatConditionsForm. That method fills
' the combos, binds the rule grid jsgConditions to the list and shows the dialog. Choosing a rule
' row goes through the ActiveCondition setter: it copies the editor controls back into the
' previous rule with GetConditionValues, then OnActiveConditionChanged loads the new rule into the
' controls. Saving flushes the controls, rebuilds the first table of oDataSetRule from the list
' and writes it out.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects


''' <summary>
''' The form owns no rules itself. The rule list, source grid, dataset and file name all come in
''' through its properties, and they must be set before ShowFormatConditionsForm is called.
''' </summary>
Public Class frmRulesTLP
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Var Declarations "
    ''' <summary>
    ''' Supplied by the constructor. PopulateCombos reads its "PullContactFields" and
    ''' "DisplayContactFields" values to build the column names shown in cmbFieldsSelect.
    ''' </summary>
    Dim PreferencesTLP As Gallanex.Common.Classes.Preferences_TaskList
    ''' <summary>
    ''' Holds the table whose columns fill cmbFields and cmbFieldsSelect. ShowFormatConditionsForm
    ''' assigns it before PopulateCombos runs, and PopulateCombos depends on that order.
    ''' </summary>
    Private mTable As Janus.Windows.GridEX.GridEXTable
    ''' <summary>
    ''' The rule list bound to jsgConditions. The property hands out this same ArrayList object, so
    ''' rules added by uiBtnAdd_Click are seen by the caller, and each item is cast to
    ''' myGridEXFormatCondition wherever the list is walked.
    ''' </summary>
    Private m_AryConditions As ArrayList
    ''' <summary>
    ''' Used only by uiBtnAdd_Click, which takes column 1 of this grid's root table as the tested
    ''' column of a new rule.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Its first table is emptied and refilled from AryConditions on every save. That table needs a
    ''' column for each name that SaveFilterConditions writes.
    ''' </summary>
    Private m_DataSetRule As DataSet
    ''' <summary>
    ''' Despite its name, this value is passed to WriteXml as the output file path. It is not used
    ''' to look up a table.
    ''' </summary>
    Private m_TableNameRule As String = String.Empty
    ''' <summary>
    ''' Set in cmbCondition_SelectedIndexChanged, True only for Between and NotBetween.
    ''' GetConditionValues parses TxtValue2 into Value2 only when this is True, and otherwise sets
    ''' Value2 to Nothing.
    ''' </summary>
    Private twoValues As Boolean
    ''' <summary>
    ''' Holds the rule currently loaded in the editor controls, or Nothing when no rule is selected.
    ''' Handlers for the combos, name, color and font write into it directly, before any save.
    ''' </summary>
    Private mActiveCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
    Private m_LastFilterType As String = ""

    ''' <summary>
    ''' This is a row index to restore in jsgConditions when the dialog opens. A value of 0 leaves
    ''' the grid's own row alone.
    ''' </summary>
    Private m_CurrentRow As Integer = 0
    ''' <summary>
    ''' This is the first visible row to restore in jsgConditions when the dialog opens. As with
    ''' CurrentRow, 0 means it is not applied.
    ''' </summary>
    Private m_FirstRow As Integer = 0


#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Declared Friend, so only code in the same assembly can create the dialog. It stores the
    ''' preferences that PopulateCombos reads later.
    ''' </summary>
    Friend Sub New(ByVal PreferencesTLP As Gallanex.Common.Classes.Preferences_TaskList)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.PreferencesTLP = PreferencesTLP

    End Sub

#End Region

    ''' <summary>
    ''' Switching rules goes through this property so that edits are never lost. Assigning the rule
    ''' that is already active does nothing, so the controls are neither flushed nor reloaded.
    ''' </summary>
    Private Property ActiveCondition() As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
        Get
            Return mActiveCondition
        End Get
        Set(ByVal Value As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
            If Value Is mActiveCondition Then Exit Property
            ' The previous rule takes the control values before the controls change. The Boolean
            ' result is not checked, so the switch still goes ahead after a "not valid" message
            ' has been shown.
            If Not (mActiveCondition Is Nothing) Then 'Need to save the old one first.
                GetConditionValues()
            End If
            mActiveCondition = Value
            ' Loads the new rule, or the empty and disabled state for Nothing, into the controls.
            OnActiveConditionChanged()
        End Set
    End Property
    Property AryConditions() As ArrayList
        Get
            Return m_AryConditions
        End Get
        Set(ByVal Value As ArrayList)
            m_AryConditions = Value
        End Set
    End Property
    Property oGrid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
        End Set
    End Property
    Property oDataSetRule() As DataSet
        Get
            Return m_DataSetRule
        End Get
        Set(ByVal Value As DataSet)
            m_DataSetRule = Value
        End Set
    End Property
    Property TableNameRule() As String
        Get
            Return m_TableNameRule
        End Get
        Set(ByVal Value As String)
            m_TableNameRule = Value
        End Set
    End Property
    Property CurrentRow() As Integer
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal Value As Integer)
            m_CurrentRow = Value
        End Set
    End Property
    Property FirstRow() As Integer
        Get
            Return m_FirstRow
        End Get
        Set(ByVal Value As Integer)
            m_FirstRow = Value
        End Set
    End Property
    ''' <summary>
    ''' Sets up and shows the dialog, and returns only after it closes. Only an ArgumentException is
    ''' logged here; any other exception from these steps reaches the caller.
    ''' </summary>
    Public Sub ShowFormatConditionsForm(ByVal table As Janus.Windows.GridEX.GridEXTable)
        Try
            mTable = table

            ' This runs before binding, so that cmbFields already holds column items when a rule's
            ' column is matched against them.
            PopulateCombos()

            jsgConditions.SetDataBinding(AryConditions, "")

            jsgConditions.Row = -3
            ' mActiveCondition is still Nothing at this point, so this call clears the editor,
            ' disables its groups and leaves Save disabled.
            OnActiveConditionChanged()
            ' The handler is attached here rather than with a Handles clause, after binding and
            ' the first reset. Row changes from then on, including the restored rows below, go
            ' through the ActiveCondition setter.
            AddHandler jsgConditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged
            If CurrentRow <> 0 Then jsgConditions.Row = CurrentRow
            If FirstRow <> 0 Then jsgConditions.FirstRow = FirstRow

            ' The dialog is modal, so this blocks until uiBtnClose or another close path ends it.
            Me.ShowDialog()
        Catch e As ArgumentException
            LogError.Write(e, "frmRules2:ShowFormatConditionsForm")
        End Try

    End Sub


    ''' <summary>
    ''' Adds every value of the enum as a boxed enum item, in the order Enum.GetValues returns them.
    ''' Other code later casts SelectedItem straight back to that enum type.
    ''' </summary>
    Private Sub PopulateEnumCombo(ByVal combo As ComboBox, ByVal enumType As Type)
        Dim senum As Array = [Enum].GetValues(enumType)
        For Each item As Object In senum
            combo.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Fills the two column combos and the three enum combos. Each enum fill has its own Try, so
    ''' one failure is logged and does not stop the others.
    ''' </summary>
    Private Sub PopulateCombos()
        Try
            'TASK LIST PLUS
            Dim JanusColumn As Janus.Windows.GridEX.GridEXColumn
            Dim myCaptionSortComparer As Gallanex.Common.GridEx.Sorting.ColumnCaptionSort = New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, Globalization.CompareOptions.StringSort)


            Dim ColumnList As ArrayList
            Dim i As Integer
            Dim pullContactFields As Boolean
            Dim pullCaption As String


            ' The flag is True only when the stored preference text equals "TRUE"; any other value
            ' gives False.
            pullContactFields = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)

            ' Upper-cased so that GetColumnFriendlyName receives one consistent case.
            pullCaption = PreferencesTLP.GetValue("DisplayContactFields").ToString().ToUpper()

            'Fill in the fields
            ColumnList = New ArrayList
            ' cmbFields lists only the columns that appear in the field chooser, labelled by
            ' caption. These are the columns a rule can test.
            For Each JanusColumn In mTable.Columns
                If Not JanusColumn.ShowInFieldChooser Then
                Else
                    ColumnList.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(JanusColumn, JanusColumn.Caption))
                End If
            Next


            Dim myColumnNameComparer As Gallanex.Common.GridEx.Sorting.ColumnNameSort = New Gallanex.Common.GridEx.Sorting.ColumnNameSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, Globalization.CompareOptions.StringSort)
            ' The tested-column list is sorted with ColumnNameSort before it is bound.
            ColumnList.Sort(myColumnNameComparer)

            ' DataSource is set before ValueMember and DisplayMember. With ValueMember "Value",
            ' SelectedValue returns the GridEXColumn itself, and GetConditionValues casts it that
            ' way.
            cmbFields.DataSource = ColumnList
            cmbFields.ValueMember = "Value"
            cmbFields.DisplayMember = "Name"


            ' A second list for the target-column combo. It follows on-screen column position,
            ' keeps only visible columns and is not sorted; each entry is named through
            ' GetColumnFriendlyName.
            ColumnList = New ArrayList
            For i = 0 To mTable.Columns.Count - 1
                JanusColumn = mTable.Columns.GetColumnInPosition(i)

                If Not JanusColumn.Visible Then
                Else
                    ColumnList.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(JanusColumn, Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(JanusColumn, pullContactFields, pullCaption)))
                End If
            Next


            cmbFieldsSelect.DataSource = ColumnList
            cmbFieldsSelect.ValueMember = "Value"
            cmbFieldsSelect.DisplayMember = "Name"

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
    ''' Writes the whole rule list to disk. It flushes the editor first, replaces every row of the
    ''' dataset's first table and then writes the file with its schema. Any exception here is logged
    ''' and stops the save before WriteXml.
    ''' </summary>
    Private Sub SaveFilterConditions()
        Try
            ' Flushes the active condition's controls, then reloads them, which also disables
            ' Save. A value that fails to convert stops the save.
            If Not GetConditionValues() Then Exit Sub
            OnActiveConditionChanged()
            Dim row As DataRow

            'DATA SET VIEWS Storage
            Dim CurrentTable As DataTable = oDataSetRule.Tables(0)
            CurrentTable.Clear()

            If Not AryConditions Is Nothing Then
                For Each MyCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In AryConditions
                    row = CurrentTable.NewRow()

                    row("AllowMerge") = MyCondition.AllowMerge
                    ' A rule whose Column is Nothing throws here. The outer Catch logs it, so
                    ' nothing at all is written for that save.
                    row("Column2") = MyCondition.Column.Key
                    ' The operator is stored as a text code from "0" to "15" in the order of the
                    ' cases, for example Between becomes "6". An operator outside these cases
                    ' leaves the column unset.
                    Select Case MyCondition.ConditionOperator
                        Case Janus.Windows.GridEX.ConditionOperator.Equal
                            row("ConditionOperator") = "0"
                        Case Janus.Windows.GridEX.ConditionOperator.NotEqual
                            row("ConditionOperator") = "1"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThan
                            row("ConditionOperator") = "2"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo
                            row("ConditionOperator") = "3"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThan
                            row("ConditionOperator") = "4"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo
                            row("ConditionOperator") = "5"
                        Case Janus.Windows.GridEX.ConditionOperator.Between
                            row("ConditionOperator") = "6"
                        Case Janus.Windows.GridEX.ConditionOperator.NotBetween
                            row("ConditionOperator") = "7"
                        Case Janus.Windows.GridEX.ConditionOperator.Contains
                            row("ConditionOperator") = "8"
                        Case Janus.Windows.GridEX.ConditionOperator.NotContains
                            row("ConditionOperator") = "9"
                        Case Janus.Windows.GridEX.ConditionOperator.BeginsWith
                            row("ConditionOperator") = "10"
                        Case Janus.Windows.GridEX.ConditionOperator.EndsWith
                            row("ConditionOperator") = "11"
                        Case Janus.Windows.GridEX.ConditionOperator.IsNull
                            row("ConditionOperator") = "12"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsNull
                            row("ConditionOperator") = "13"
                        Case Janus.Windows.GridEX.ConditionOperator.IsEmpty
                            row("ConditionOperator") = "14"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
                            row("ConditionOperator") = "15"
                    End Select
                    row("isEnabled") = MyCondition.Enabled
                    ' When a FilterCondition exists, this column receives the tested column's key,
                    ' the same value as Column2.
                    If Not IsNothing(MyCondition.FilterCondition) Then
                        row("FilterCondition") = MyCondition.Column.Key
                    End If

                    row("FormatStyle_Appearance") = MyCondition.FormatStyle.Appearance.ToString()
                    ' Colors are stored as ARGB integers so they survive the round trip through
                    ' XML.
                    row("FormatStyle_BackColor") = MyCondition.FormatStyle.BackColor.ToArgb()
                    row("FormatStyle_BackColorGradient") = MyCondition.FormatStyle.BackColorGradient.ToArgb()
                    row("FormatStyle_BackgroundGradientMode") = MyCondition.FormatStyle.BackgroundGradientMode
                    row("FormatStyle_Blend") = MyCondition.FormatStyle.Blend
                    row("FormatStyle_BlendGradient") = MyCondition.FormatStyle.BlendGradient
                    ' FormatStyle.Font can be missing. The inner Try leaves the font name and size
                    ' columns unset instead of aborting the whole save.
                    Try
                        row("FormatStyle_Font") = MyCondition.FormatStyle.Font.Name
                        row("FormatStyle_FontSize") = MyCondition.FormatStyle.Font.Size
                    Catch ex As Exception

                    End Try
                    ' Each TriState becomes a Boolean, and only TriState.True gives True. Empty
                    ' and False are both written as False, so the file cannot tell them apart.
                    Select Case MyCondition.FormatStyle.FontBold
                        Case Janus.Windows.GridEX.TriState.Empty
                            row("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.True
                            row("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.False
                            row("FormatStyle_FontBold") = False
                    End Select

                    Select Case MyCondition.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.Empty
                            row("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.True
                            row("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.False
                            row("FormatStyle_FontItalic") = False
                    End Select

                    Select Case MyCondition.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.Empty
                            row("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.True
                            row("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.False
                            row("FormatStyle_FontStrikeout") = False
                    End Select

                    Select Case MyCondition.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.Empty
                            row("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.True
                            row("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.False
                            row("FormatStyle_FontUnderline") = False
                    End Select

                    row("FormatStyle_ForeColor") = MyCondition.FormatStyle.ForeColor.ToArgb()
                    row("FormatStyle_Key") = MyCondition.FormatStyle.Key
                    row("Key") = MyCondition.Key
                    If Not IsNothing(MyCondition.TargetColumn) Then
                        row("TargetColumn") = MyCondition.TargetColumn.Key
                    End If
                    ' Values are stored as text whatever type they were parsed to, so a number or
                    ' date is kept as its CStr form under the current culture.
                    row("Value1") = CStr(MyCondition.Value1)
                    row("Value2") = CStr(MyCondition.Value2)

                    row("FilterType") = MyCondition.FilterType
                    row("FilterDateFrom") = MyCondition.FilterDateFrom
                    row("FilterDateTo") = MyCondition.FilterDateTo
                    row("FilterNumeric") = MyCondition.FilterNumeric
                    row("FilterString") = MyCondition.FilterString

                    CurrentTable.Rows.Add(row)
                Next
            End If

            ' WriteSchema puts the table schema in the same file, which lets a later read restore
            ' the column types along with the rows.
            oDataSetRule.WriteXml(TableNameRule, XmlWriteMode.WriteSchema)
            ' Reloading again leaves Save disabled, since the file now matches the list.
            OnActiveConditionChanged()

        Catch ex As Exception
            LogError.Write(ex, "SaveFilterConditions")
        End Try
    End Sub


    ''' <summary>
    ''' An empty color is shown as a white swatch with gray text. Any other color is used for both
    ''' back and fore color, so the label shows as a solid block.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)
        Try
            If color.IsEmpty Then
                label.BackColor = Color.White
                label.ForeColor = Color.Gray
            Else
                ' An ARGB value of 0 reports the Name "0" and is fully transparent. For example, a
                ' stored 0 read back through FromArgb would draw nothing, so it is shown as opaque
                ' black.
                If color.Name = "0" Then color = Color.Black
                label.BackColor = color
                label.ForeColor = color
            End If
        Catch e As Exception
            LogError.Write(e, "SetColorToLabel")
        End Try
    End Sub

    ''' <summary>
    ''' Copies mActiveCondition into the editor controls, or clears and disables them when it is
    ''' Nothing. Setting the controls fires their change handlers, which turn on Save, so Save is
    ''' turned off again at the end.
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

                ' White is passed here rather than Color.Empty, so the cleared swatches are plain
                ' white with white text.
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
                    For Each o As Object In cmbFields.Items
                        ' The keys are compared with Is, which is True only when both are the same
                        ' string object, not when the text merely matches. If nothing matches, the
                        ' combo keeps its previous selection.
                        If CType(CType(o, Classes.Objects.ObjectNamed).Value, Janus.Windows.GridEX.GridEXColumn).Key Is mActiveCondition.Column.Key Then
                            cmbFields.SelectedItem = o
                            Exit For
                        End If
                    Next
                End If

                If mActiveCondition.TargetColumn Is Nothing Then
                    cmbFieldsSelect.SelectedIndex = -1
                    ' A rule without a target column applies to all columns, so the "all columns"
                    ' box is checked to show that.
                    chkColumnsAll.CheckState = CheckState.Checked
                Else
                    cmbFieldsSelect.SelectedValue = mActiveCondition.TargetColumn
                    chkColumnsAll.CheckState = CheckState.Unchecked
                End If

                cmbCondition.SelectedItem = mActiveCondition.ConditionOperator
                Dim str1 As String
                ' Value2 may not be one of the boolean combo's items, or may be Nothing. Any
                ' exception from this assignment is swallowed so the rest of the rule still loads.
                Try
                    cmbConditionBoolean.SelectedItem = mActiveCondition.Value2
                Catch ex As Exception
                    str1 = ""
                End Try

                cmbItemBkgStyle.SelectedItem = mActiveCondition.FormatStyle.BackgroundGradientMode
                cmbAppearence.SelectedItem = mActiveCondition.FormatStyle.Appearance
                txtValue1.Text = mActiveCondition.Value1
                TxtValue2.Text = mActiveCondition.Value2

                SetColorToLabel(lblTextColor, mActiveCondition.FormatStyle.ForeColor)
                SetColorToLabel(lblBkgColor1, mActiveCondition.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColorTop, mActiveCondition.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColor2, mActiveCondition.FormatStyle.BackColorGradient)

                ' The preview shows every style the rule sets, e.g. bold and italic together.
                If mActiveCondition.FormatStyle.Font IsNot Nothing Then
                    Dim fontStyleToShow As FontStyle = FontStyle.Regular
                    If mActiveCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
                    If mActiveCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
                    If mActiveCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
                    If mActiveCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
                    lblRowsFont.Font = New Font(mActiveCondition.FormatStyle.Font.Name, mActiveCondition.FormatStyle.Font.Size, fontStyleToShow)
                    lblRowsFont.Text = mActiveCondition.FormatStyle.Font.Size.ToString & " pt. " & mActiveCondition.FormatStyle.Font.Name
                End If

                ' FilterType "DATE" selects the date-range radio. Every other value, including
                ' "BOOLEAN" and "VALUE", selects the value radio.
                Select Case mActiveCondition.FilterType
                    Case "DATE"
                        radDateRange.Checked = True
                    Case Else
                        radValue.Checked = True
                End Select

                ' Only FilterDateTo is loaded back into the date box. No other date field is shown
                ' in the editor.
                txtDateTo.Text = mActiveCondition.FilterDateTo.ToString()

            End If
            uiBtnSave.Enabled = False
        Catch ex As Exception
            LogError.Write(ex, "OnActiveConditionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editor controls into mActiveCondition. It returns False after a "not valid"
    ''' message when Value 1 or Value 2 fails to convert. It returns True when there is no active
    ''' rule or the copy succeeds. Any other exception is logged and the function then returns
    ''' False, the default for a Boolean.
    ''' </summary>
    Private Function GetConditionValues() As Boolean
        Try
            If Not mActiveCondition Is Nothing Then
                Dim CellField As Janus.Windows.GridEX.GridEXColumn
                Dim CellFieldSelect As Janus.Windows.GridEX.GridEXColumn
                ' SelectedValue is the GridEXColumn because of ValueMember "Value" in
                ' PopulateCombos.
                CellField = cmbFields.SelectedValue
                CellFieldSelect = New Janus.Windows.GridEX.GridEXColumn

                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    CellFieldSelect = cmbFieldsSelect.SelectedValue
                Else
                    CellFieldSelect = Nothing
                End If

                ' For a Boolean column, both values hold the boolean combo's text and the operator
                ' follows from that text; for example "IsNot FALSE" gives NotEqual. Text not
                ' listed in the cases leaves the operator unchanged.
                If CType(cmbFields.SelectedValue, Janus.Windows.GridEX.GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    mActiveCondition.FilterType = "BOOLEAN"
                    mActiveCondition.Value1 = Me.cmbConditionBoolean.Text
                    mActiveCondition.Value2 = Me.cmbConditionBoolean.Text
                    Select Case mActiveCondition.Value2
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
                    ' Values are parsed only in value mode. In date-range mode, Value1 and Value2
                    ' keep whatever the rule already held.
                    If radValue.Checked Then
                        Dim o As Object
                        Dim o2 As Object

                        'Parse Value 1
                        Try
                            ' The trimmed text is converted to the tested column's type. For
                            ' example, " 42 " in an Int32 column becomes 42, while "abc" throws
                            ' and takes the "not valid" path that returns False.
                            o = Convert.ChangeType(txtValue1.Text.Trim(), CellField.Type)
                            ' This tests the operator picked in cmbCondition, which is copied into
                            ' the condition further down.
                            If CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator) = Janus.Windows.GridEX.ConditionOperator.Contains AndAlso o.ToString = String.Empty Then
                                MessageBox.Show("You must enter a value for this rule condition.                           ", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                txtValue1.Text = "Enter value here"
                                ' The placeholder text becomes Value1 and the method goes on to
                                ' return True, so the rule is kept with that text as its value.
                                o = txtValue1.Text
                                txtValue1.Focus()
                                txtValue1.SelectionStart = txtValue1.Text.Length
                                txtValue1.ScrollToCaret()
                            End If
                            mActiveCondition.Value1 = o
                        Catch ex As Exception
                            MessageBox.Show("Value 1 is not valid.", "Impact - Task List Plus")
                            txtValue1.Focus()
                            txtValue1.SelectionStart = txtValue1.Text.Length 'hide any text in the value box.
                            txtValue1.ScrollToCaret() 'scroll back to the left.
                            Return False
                        End Try

                        ' Value 2 is read only for Between and NotBetween. For any other operator
                        ' it is reset to Nothing, so a leftover second value is not kept.
                        If twoValues Then
                            Try
                                o2 = Convert.ChangeType(TxtValue2.Text.Trim(), CellField.Type)
                                mActiveCondition.Value2 = o2
                            Catch ex As Exception
                                MessageBox.Show("Value 2 is not valid.", "Impact - Task List Plus")
                                TxtValue2.SelectionStart = 0 'hide any text in the value box.
                                TxtValue2.ScrollToCaret() 'scroll back to the left.
                                Return False
                            End Try
                        Else
                            mActiveCondition.Value2 = Nothing
                        End If
                    End If

                    ' The operator comes from cmbCondition for every non-boolean rule, in both
                    ' value and date mode.
                    mActiveCondition.ConditionOperator = CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator)

                    If radDateRange.Checked Then
                        mActiveCondition.FilterType = "DATE"
                    ElseIf radValue.Checked Then
                        mActiveCondition.FilterType = "VALUE"
                    End If

                    ' Val reads the leading number of the text and ignores the rest. For example,
                    ' "30 days" gives 30 and an empty box gives 0.
                    mActiveCondition.FilterDateTo = Val(txtDateTo.Text)
                End If

                ' These fields are set on both the boolean and the non-boolean path.
                mActiveCondition.Key = txtName.Text
                mActiveCondition.Column = CellField
                ' Nothing here means the rule applies to all columns, matching the check box state
                ' read above.
                mActiveCondition.TargetColumn = CellFieldSelect
                mActiveCondition.FormatStyle.BackgroundGradientMode = CType(cmbItemBkgStyle.SelectedItem, Janus.Windows.GridEX.BackgroundGradientMode)
                mActiveCondition.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "GetConditionValues")
        End Try
    End Function

    ''' <summary>
    ''' The check box of each rule row shows the rule's Enabled flag when the row loads.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' The reverse of LoadingRow: when the grid commits a row, the check box state is copied back
    ''' into Enabled.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Try
            Dim r As Janus.Windows.GridEX.GridEXRow = jsgConditions.GetRow
            Dim formnat As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition = CType(r.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
            formnat.Enabled = r.IsChecked
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try
    End Sub


    ''' <summary>
    ''' The ActiveCondition setter flushes the previous rule and then loads the selected one. After
    ''' that, the editor is switched between the boolean combo and the operator and value controls
    ''' according to the rule's FilterType.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim r As Janus.Windows.GridEX.GridEXRow = jsgConditions.GetRow
            If Not IsNothing(r) Then
                ActiveCondition = CType(r.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
                If mActiveCondition.FilterType.ToUpper() = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If

            Else
                ActiveCondition = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each rule row in the list is drawn with a GridEXFormatStyle built from that rule's style, so
    ''' the list previews how matching rows will look.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim myCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
                myCondition = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(myCondition.FormatStyle)
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try
    End Sub

    ''' <summary>
    ''' A change in the selector column is the enabled check box, and it updates the active rule at
    ''' once. Every cell change enables Save.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles jsgConditions.CellValueChanged
        Try
            If e.Column.ActAsSelector Then  'The value in the enabled column of  the a condition its changing.
                mActiveCondition.Enabled = jsgConditions.GetRow.IsChecked
            End If
            uiBtnSave.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Code 1 enables the date controls, code 2 enables the value box, and code 3 disables the
    ''' criteria group for boolean rules. Any other code leaves the group's state as it was. Both
    ''' radios are always re-enabled.
    ''' </summary>
    Private Sub ConditionOptions(ByVal Condition As Integer)
        Dim dateEnabled As Boolean
        Dim valueEnabled As Boolean
        Try
            dateEnabled = False
            valueEnabled = False
            Select Case Condition
                Case 1
                    dateEnabled = True
                    groupConditionCriteria.Enabled = True
                Case 2
                    valueEnabled = True
                    groupConditionCriteria.Enabled = True
                Case 3
                    'BOOLEAN
                    groupConditionCriteria.Enabled = False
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
    ''' This handler has no Handles clause, so it runs only if it is wired up somewhere else.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing ActiveCondition first flushes the selected rule and empties the editor, so no
    ''' handler writes into a rule that is being deleted.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            ActiveCondition = Nothing
            jsgConditions.Delete()

            jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves, refreshes the list so row styles and names reflect the saved rules, then disables
    ''' Save until the next edit.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SaveFilterConditions()
        jsgConditions.Refresh()
        uiBtnSave.Enabled = False
    End Sub
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' Flushes the controls before saving. A value that fails validation keeps the dialog open;
        ' the button's own Cancel result would close it.
        If Not GetConditionValues() Then
            ' DialogResult is reset to None so the modal dialog stays open and the user can
            ' correct the value.
            Me.DialogResult = DialogResult.None
            Return
        End If
        SaveFilterConditions()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a rule named "Untitled" that tests column 1 of the source grid's root table and starts
    ''' with black as its color.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Dim MyCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(Color.Black)
        MyCondition.Column = m_Grid.RootTable.Columns(1)
        MyCondition.Key = "Untitled"

        AryConditions.Add(MyCondition)


        ' An ArrayList raises no change notifications, so the grid has to refetch before the new
        ' rule shows up.
        jsgConditions.Refetch()
        ' Moving to the last record selects the new rule, which loads it into the editor through
        ' the selection handler.
        jsgConditions.Row = jsgConditions.RecordCount - 1
        jsgConditions.Focus()
        txtName.Focus()
        uiBtnSave.Enabled = True

    End Sub

    Private Sub cmbConditionBoolean_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbConditionBoolean.SelectedIndexChanged
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Between and NotBetween need two values. For them, TxtValue2 is shown and twoValues is set,
    ''' which GetConditionValues reads, and the two boxes share the width of 168 as 84 each.
    ''' </summary>
    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCondition.SelectedIndexChanged
        If Not cmbCondition.SelectedItem Is Nothing Then
            Select Case CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator)
                Case Janus.Windows.GridEX.ConditionOperator.NotBetween, Janus.Windows.GridEX.ConditionOperator.Between
                    TxtValue2.Visible = True
                    txtValue1.Width = 84 'The value 1 only has to be 84 to make room for the second value
                    twoValues = True
                Case Else
                    TxtValue2.Visible = False
                    txtValue1.Width = 168 ' The value 1 has to be 168 because there is no need for a second value.
                    twoValues = False
            End Select
        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' "BOOLEAN" swaps the operator combo for the boolean combo and disables the value and date
    ''' controls. Any other string restores the normal operator and value editor.
    ''' </summary>
    Private Sub EnableConditions(ByVal FieldType As String)
        Select Case FieldType
            Case "BOOLEAN"
                cmbConditionBoolean.Visible = True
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
                cmbCondition.Visible = True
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
    ''' The tested column's data type chooses the editor. A Boolean column gets the boolean combo;
    ''' any other type gets the operator and value controls, which stay disabled while no rule is
    ''' active.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFields.SelectedIndexChanged
        Try
            If Not cmbFields.SelectedItem Is Nothing Then
                If CType(cmbFields.SelectedValue, Janus.Windows.GridEX.GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then 'A boolean column.
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                    Dim makeEnable As Boolean
                    If mActiveCondition Is Nothing Then 'No Condition exists enter the same message.
                        makeEnable = False
                        cmbCondition.SelectedItem = Nothing
                    Else
                        makeEnable = True
                        ' An operator the user has already picked is kept. The rule's stored
                        ' operator is filled in only when the combo is empty.
                        If cmbCondition.SelectedItem Is Nothing Then
                            cmbCondition.SelectedItem = mActiveCondition.ConditionOperator
                        End If
                    End If
                    txtValue1.Enabled = makeEnable
                    cmbCondition.Enabled = makeEnable
                    lblCondition.Enabled = makeEnable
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
    ''' The gradient mode goes straight into the active rule's style, ahead of the next flush.
    ''' </summary>
    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbItemBkgStyle.SelectedIndexChanged
        If Not mActiveCondition Is Nothing Then
            mActiveCondition.FormatStyle.BackgroundGradientMode = CType(cmbItemBkgStyle.SelectedItem, Janus.Windows.GridEX.BackgroundGradientMode)
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The appearance goes straight into the active rule's style, ahead of the next flush.
    ''' </summary>
    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAppearence.SelectedIndexChanged
        If Not mActiveCondition Is Nothing Then
            mActiveCondition.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The rule's Key changes as the user types, and the list is refreshed so its name column
    ''' follows at once.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If Not mActiveCondition Is Nothing Then
            ActiveCondition.Key = txtName.Text
            jsgConditions.Refresh()
            uiBtnSave.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' The color dialog starts at white when the rule has no text color yet. On OK the color is
    ''' stored in the rule and shown in both the font sample and the swatch.
    ''' </summary>
    Private Sub TextColorClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTextColor.Click, lblTextColor.Click
        If mActiveCondition.FormatStyle.ForeColor.IsEmpty Then
            cldStyle.Color = Color.White
        Else
            cldStyle.Color = mActiveCondition.FormatStyle.ForeColor
        End If

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            mActiveCondition.FormatStyle.ForeColor = cldStyle.Color
            lblRowsFont.ForeColor = cldStyle.Color
            SetColorToLabel(lblTextColor, mActiveCondition.FormatStyle.ForeColor)
        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' The top background swatch and the first background swatch show the same BackColor, so both
    ''' labels are updated together.
    ''' </summary>
    Private Sub BackColorClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click, lblBkgColorTop.Click
        cldStyle.Color = mActiveCondition.FormatStyle.BackColor

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            mActiveCondition.FormatStyle.BackColor = cldStyle.Color
            SetColorToLabel(lblBkgColor1, mActiveCondition.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColorTop, mActiveCondition.FormatStyle.BackColor)
        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Edits the second gradient color, which SaveFilterConditions stores as
    ''' FormatStyle_BackColorGradient.
    ''' </summary>
    Private Sub BackColor2Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click
        cldStyle.Color = mActiveCondition.FormatStyle.BackColorGradient

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            mActiveCondition.FormatStyle.BackColorGradient = cldStyle.Color
            SetColorToLabel(lblBkgColor2, mActiveCondition.FormatStyle.BackColorGradient)
        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' The font's name and size are stored as a plain Font, while bold, italic, strikeout and
    ''' underline go into the separate TriState flags. These flags are what SaveFilterConditions
    ''' writes and what OnActiveConditionChanged reads to rebuild the preview.
    ''' </summary>
    Private Sub btnRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRowsFont.Click
        FontDialog1.Font = lblRowsFont.Font
        FontDialog1.ShowColor = False
        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblRowsFont.Font = FontDialog1.Font
            lblRowsFont.Font = FontDialog1.Font
            lblRowsFont.Text = FontDialog1.Font.Size.ToString & " pt. " & FontDialog1.Font.Name

            mActiveCondition.FormatStyle.Font = FontDialog1.Font


            ' This replaces the font assigned just above with one that carries only the name and
            ' size, so the style is held only in the flags below.
            mActiveCondition.FormatStyle.Font = New Font(FontDialog1.Font.Name, FontDialog1.Font.Size)
            mActiveCondition.FormatStyle.FontSize = FontDialog1.Font.Size

            mActiveCondition.FormatStyle.FontBold = CType(IIf(FontDialog1.Font.Bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
            mActiveCondition.FormatStyle.FontItalic = CType(IIf(FontDialog1.Font.Italic, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)

            mActiveCondition.FormatStyle.FontStrikeout = CType(IIf(FontDialog1.Font.Strikeout, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
            mActiveCondition.FormatStyle.FontUnderline = CType(IIf(FontDialog1.Font.Underline, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)

        End If
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' With the "all columns" box unchecked, the target becomes the selected column. With it
    ''' checked, the target becomes a new, empty GridEXColumn until GetConditionValues sets it to
    ''' Nothing on the next flush.
    ''' </summary>
    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFieldsSelect.SelectedIndexChanged
        If Not Me.mActiveCondition Is Nothing Then
            Dim CellFieldSelect As Janus.Windows.GridEX.GridEXColumn
            CellFieldSelect = New Janus.Windows.GridEX.GridEXColumn

            If chkColumnsAll.CheckState = CheckState.Unchecked Then
                CellFieldSelect = cmbFieldsSelect.SelectedValue
            End If
            mActiveCondition.TargetColumn = CellFieldSelect
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking takes the combo's current column as the target. Checking leaves TargetColumn
    ''' unchanged here and only disables the combo, and GetConditionValues clears the target later.
    ''' </summary>
    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkColumnsAll.CheckedChanged
        If Not Me.mActiveCondition Is Nothing Then
            If chkColumnsAll.Checked = False Then

                Dim CellFieldSelect As Janus.Windows.GridEX.GridEXColumn
                CellFieldSelect = New Janus.Windows.GridEX.GridEXColumn

                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    CellFieldSelect = cmbFieldsSelect.SelectedValue
                End If
                mActiveCondition.TargetColumn = CellFieldSelect

            End If

            cmbFieldsSelect.Enabled = Not chkColumnsAll.Checked
            uiBtnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so switching radios runs both this handler
    ''' and radValue_CheckedChanged.
    ''' </summary>
    Private Sub radDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDateRange.CheckedChanged
        ConditionOptions(1)
        uiBtnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' This is the value-mode side of the same pair. ConditionOptions(2) enables only the value
    ''' box.
    ''' </summary>
    Private Sub radValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radValue.CheckedChanged
        ConditionOptions(2)
        uiBtnSave.Enabled = True
    End Sub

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
