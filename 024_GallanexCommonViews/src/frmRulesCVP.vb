' Holds the modal editor for a grid's color rules, each a formatting condition that styles rows or
' one target column when a column's value meets a comparison. The caller sets AryConditions,
' oGrid, oDataSetRule and TableNameRule, then calls the ShowDialog(table) overload, which fills
' the combos, binds the rule list to jsgConditions and opens the form. When the grid selection
' changes, the edited rule is saved back from the controls and the newly selected rule is loaded
' into them. The IsDirty flag decides whether a save does anything. Every successful save rebuilds
' the whole rule DataSet and writes it to XML.
Imports System.Collections.Generic
Imports System.Globalization
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Toolkit.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Toolkit
Imports System.Drawing

''' <summary>
''' Form where color rules are added/modified
''' </summary>
Public Class frmRulesCVP
    Inherits System.Windows.Forms.Form

#Region "Private Variables"
    ''' <summary>
    ''' Supplies the columns listed in both field combos; set by ShowDialog(table) before
    ''' PopulateCombos reads it.
    ''' </summary>
    Private mTable As GridEXTable
    Private m_AryConditions As ArrayList
    Private m_Grid As Janus.Windows.GridEX.GridEX
    Private m_DataSetRule As DataSet
    Private m_TableNameRule As String = String.Empty
    ''' <summary>
    ''' Set by ShowValueBoxes and read by SaveColorRule: when True, TxtValue2 is also converted and
    ''' stored as Value2; otherwise Value2 is cleared.
    ''' </summary>
    Private twoValues As Boolean
    ''' <summary>
    ''' The rule whose values the editor controls currently show. It is Nothing until LoadColorRule
    ''' first completes, and SaveColorRule treats Nothing as nothing to save.
    ''' </summary>
    Private _CurrentColorRule As GridExFunctions.myGridEXFormatCondition
    ''' <summary>
    ''' Row to select when the dialog opens; -1 or a value not below the grid's RowCount leaves the
    ''' selection alone.
    ''' </summary>
    Private m_CurrentRow As Integer = 0
    ''' <summary>
    ''' Grid row to scroll to the top when the dialog opens; 0 leaves the scroll position alone.
    ''' </summary>
    Private m_FirstRow As Integer = 0
    ''' <summary>
    ''' Set by nearly every control change handler and cleared only after a successful write, so it
    ''' gates whether SaveColorRule copies the controls into the rule.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Used only to build the task-list preferences path when chkApplyToTaskList is checked.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

#End Region

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Stores the host framework so SaveColorRuleTable can read its workgroup path and current
    ''' database later.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.HostFramework = HostFramework

    End Sub
#End Region
#Region "Private Functions"

    ''' <summary>
    ''' Mirrors the dirty flag onto uiBtnSave, so the Save button is enabled exactly while unsaved
    ''' edits exist. Handlers that set _isDirty directly enable the button themselves to keep the
    ''' two in step.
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

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The list of myGridEXFormatCondition rules bound to jsgConditions. Adding to it, deleting
    ''' from the grid, and rebuilding the XML table all work on this same list.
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

    ''' <summary>
    ''' The DataSet whose first table is cleared and refilled from AryConditions on each save, then
    ''' written out as XML with its schema.
    ''' </summary>
    Public Property oDataSetRule() As DataSet
        Get
            Return m_DataSetRule
        End Get
        Set(ByVal Value As DataSet)
            m_DataSetRule = Value
        End Set
    End Property


    ''' <summary>
    ''' Used as the file path for DataSet.WriteXml, not as a table name.
    ''' </summary>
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

#Region "Public Funtions"
    ''' <summary>
    ''' Entry point for opening the editor; AryConditions, oGrid, oDataSetRule and TableNameRule
    ''' must already be set. The table's columns fill the field combos, the rule list is bound to
    ''' the grid, the previous row and scroll position are restored, and the form is then shown
    ''' modally through the base ShowDialog.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal table As GridEXTable)

        Try
            mTable = table
            Call PopulateCombos()

            'populate the grid
            jsgConditions.SetDataBinding(AryConditions, "")

            ' The row is set while the SelectionChanged handler is still detached, so this move
            ' does not run the save and load handler.
            jsgConditions.Row = -3

            ' Attached here rather than with Handles, so binding and the initial row change above
            ' happen without it.
            AddHandler jsgConditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged

            Try
                ' Restoring the position is best effort: any failure is swallowed so the dialog
                ' still opens. For example, CurrentRow 5 with only 3 rows is skipped. Because the
                ' handler is already attached, a selection change raised by this move runs the
                ' save and load handler.
                If Me.CurrentRow <> -1 Then
                    If jsgConditions.RowCount > Me.CurrentRow Then
                        jsgConditions.Row = Me.CurrentRow
                    End If
                End If
                If Me.FirstRow <> 0 Then
                    jsgConditions.FirstRow = Me.FirstRow
                End If
            Catch ex As Exception
            End Try

            ShowDialog()
        Catch ex As ArgumentException
            ' Only an ArgumentException is logged here; any other exception from setup or from the
            ' dialog itself propagates to the caller.
            LogError.Write(ex, "frmRules2:ShowFormatConditionsForm")
        End Try
    End Sub

#End Region

#Region " Form and Control Event Handlers "

    ''' <summary>
    ''' Copies one rule into the editor controls. Handlers are detached for the whole fill so that
    ''' setting control values does not mark the form dirty or run their side effects.
    ''' _CurrentColorRule is replaced only after every control has been filled, and Addhandlers then
    ''' rewires the events.
    ''' </summary>
    Private Sub LoadColorRule(ByVal cColorRule As GridExFunctions.myGridEXFormatCondition)
        Dim cField As ObjectNamed
        Dim TypFilter As String

        Try
            ' Without this, each assignment below would fire a change handler and set IsDirty, so
            ' merely selecting a rule would count as an edit.
            Call Removehandlers()
            groupConditionCriteria.Enabled = True
            groupConditionRuleName.Enabled = True
            groupConditionColor.Enabled = True
            txtName.Text = cColorRule.Key

            If cColorRule.Column Is Nothing Then
                cmbFields.SelectedIndex = -1

            Else
                ' Combo items are ObjectNamed wrappers, so the rule's column is matched by
                ' reference against each item's Value. If no item holds that same column object,
                ' the previous selection stays.
                For Each cField In cmbFields.Items
                    If cField.Value Is cColorRule.Column Then
                        cmbFields.SelectedItem = cField
                    End If
                Next
            End If


            ' A rule with no target column applies to all columns, shown by the checked "all" box
            ' and a disabled target picker.
            If cColorRule.TargetColumn Is Nothing Then
                cmbFieldsSelect.SelectedIndex = -1
                chkColumnsAll.CheckState = CheckState.Checked
                cmbFieldsSelect.Enabled = False
            Else
                cmbFieldsSelect.SelectedValue = cColorRule.TargetColumn
                chkColumnsAll.CheckState = CheckState.Unchecked
                cmbFieldsSelect.Enabled = True
            End If

            ' Also sets twoValues through ShowValueBoxes, so the second box is shown or hidden to
            ' match the rule's operator, for example Between shows both boxes.
            cmbCondition.SelectedItem = cColorRule.ConditionOperator
            ShowValueBoxes(cColorRule.ConditionOperator)
            cmbItemBkgStyle.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode
            cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance
            txtValue1.Text = cColorRule.Value1
            TxtValue2.Text = cColorRule.Value2

            SetColorToLabel(lblTextColor, cColorRule.FormatStyle.ForeColor)
            SetColorToLabel(lblBkgColor1, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColorTop, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(lblBkgColor2, cColorRule.FormatStyle.BackColorGradient)

            ' Every style the rule sets is previewed, e.g. bold and italic together.
            Dim fontStyleToShow As FontStyle = FontStyle.Regular
            If cColorRule.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
            If cColorRule.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
            If cColorRule.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
            If cColorRule.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
            ' The preview rebuilds the font from the rule's name and size plus the combined style
            ' flags, because the stored Font itself is kept with regular style by
            ' btnRowsFont_Click.
            lblRowsFont.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, fontStyleToShow)

            lblRowsFont.Text = cColorRule.FormatStyle.Font.Size.ToString & " pt. " & cColorRule.FormatStyle.Font.Name

            TypFilter = cColorRule.FilterType
            ' FilterType picks the condition mode, compared case-sensitively. "DATE" selects the
            ' date-range radio and clears the value boxes; "BOOLEAN" uses the boolean combo; any
            ' other value, including "VALUE", selects the value radio.
            Select Case TypFilter
                Case "DATE"
                    SetRuleConditionOptions(1)
                    radDateRange.Checked = True
                    txtDateTo.Text = cColorRule.FilterDateTo
                    txtValue1.Text = ""
                    TxtValue2.Text = ""
                Case "BOOLEAN"
                    SetRuleConditionOptions(2)
                    Call EnableConditions("BOOLEAN")
                    txtDateTo.Text = ""
                    txtValue1.Text = cColorRule.Value1
                    TxtValue2.Text = cColorRule.Value1
                    ' For boolean rules Value2 holds the combo text chosen on save, such as "Is
                    ' TRUE", so selecting it here restores the comparison.
                    cmbConditionBoolean.SelectedItem = cColorRule.Value2 'identify the 'comparison' here not teh value

                Case Else

                    SetRuleConditionOptions(2)
                    radValue.Checked = True
                    txtDateTo.Text = ""
                    txtValue1.Text = cColorRule.Value1
                    TxtValue2.Text = cColorRule.Value2
            End Select
            ' This check upper-cases FilterType, unlike the Select Case above, and then shows
            ' either the boolean combo or the operator combo with the value and date inputs.
            If cColorRule.FilterType.ToUpper = "BOOLEAN" Then
                Call EnableConditions("BOOLEAN")
            Else
                Call EnableConditions("STRING")
            End If
            _CurrentColorRule = cColorRule
            Call Addhandlers()

        Catch ex As Exception
            LogError.Write(ex, "LoadColorRule")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to save or the save went through, and False when a
    ''' value fails validation. An exception is logged and shown, and False is returned.
    ''' Callers only move on, add or remove when this returns True.
    ''' </summary>
    Private Function SaveColorRule(ByVal cColor As GridExFunctions.myGridEXFormatCondition) As Boolean
        Dim objValue1 As Object
        Dim objValue2 As Object

        Try
            ' With no rule loaded yet, such as on the first selection after opening, there is
            ' nothing to write back and callers may continue.
            If cColor Is Nothing Then Return True

            ' When nothing changed, the rule and the XML file are left untouched and True is
            ' returned.
            If IsDirty = True Then
                cColor.Key = txtName.Text
                cColor.Column = cmbFields.SelectedValue
                ' The selected column's .NET type name decides the mode. For example,
                ' System.Boolean gives "BOOLEAN", and any other type such as Int32 or DateTime
                ' takes the value or date path.
                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    cColor.FilterType = "BOOLEAN"
                    cColor.Value1 = cmbConditionBoolean.Text 'this is used to identify the 'target' 
                    cColor.Value2 = cmbConditionBoolean.Text
                    ' Maps the chosen text to an operator, and the text itself is what marks TRUE
                    ' versus FALSE. "Is TRUE" and "Is FALSE" both become Equal, the IsNot forms
                    ' become NotEqual, and the NULL forms become IsNull or NotIsNull. Text not in
                    ' this list leaves the operator as it was.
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
                            cColor.ConditionOperator = ConditionOperator.NotIsNull
                    End Select
                Else
                    ' Values are parsed only in value mode; in date-range mode Value1 and Value2
                    ' keep whatever they held.
                    If radValue.Checked = True Then
                        Try
                            ' Trimmed text is converted to the column's type. For an Int32 column,
                            ' " 12 " becomes 12, while "abc" throws, shows the message and returns
                            ' False with the rule partly updated but still dirty.
                            objValue1 = Convert.ChangeType(txtValue1.Text.Trim, cColor.Column.Type)
                            cColor.Value1 = objValue1
                        Catch ex As Exception
                            MessageBox.Show("Value 1 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtValue1.Focus()
                            txtValue1.SelectionStart = txtValue1.Text.Length
                            txtValue1.ScrollToCaret()
                            Return False
                        End Try
                        ' Only Between and NotBetween set twoValues, so for every other operator
                        ' Value2 is cleared.
                        If twoValues = True Then
                            Try
                                objValue2 = Convert.ChangeType(TxtValue2.Text.Trim, cColor.Column.Type)
                                cColor.Value2 = objValue2
                            Catch
                                MessageBox.Show("Value 2 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                TxtValue2.SelectionStart = 0
                                TxtValue2.ScrollToCaret()
                                Return False
                            End Try
                        Else
                            cColor.Value2 = Nothing
                        End If
                    End If
                    ' cmbCondition holds boxed ConditionOperator values from PopulateEnumCombo, so
                    ' the selected item is the operator itself.
                    cColor.ConditionOperator = cmbCondition.SelectedItem
                    If radDateRange.Checked = True Then
                        cColor.FilterType = "DATE"
                    ElseIf radValue.Checked = True Then
                        cColor.FilterType = "VALUE"
                    End If
                    ' Val reads only a leading number: "30" and "30 days" both give 30, and empty
                    ' text gives 0.
                    cColor.FilterDateTo = Val(txtDateTo.Text)
                End If
                ' An unchecked "all" box stores the chosen column as the only styled column;
                ' checked stores Nothing, meaning the whole row.
                If chkColumnsAll.CheckState = CheckState.Unchecked Then
                    cColor.TargetColumn = cmbFieldsSelect.SelectedValue
                Else
                    cColor.TargetColumn = Nothing
                End If

                cColor.FormatStyle.BackgroundGradientMode = cmbItemBkgStyle.SelectedItem()
                cColor.FormatStyle.Appearance = cmbAppearence.SelectedItem()
                ' A Contains test on an empty value is rejected before anything is written, so the
                ' user must enter text or pick a null test.
                If cColor.ConditionOperator = ConditionOperator.Contains AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim() = String.Empty) Then
                    MessageBox.Show("Value field cannot be left empty when using 'Contains'. Please enter a value in this field or select 'IsNull' as the comparison.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtValue1.Focus()
                    Return False
                End If

                'Save it to the table
                Call SaveColorRuleTable()
                ' Reached only after SaveColorRuleTable returns without throwing. A write failure
                ' skips this and lands in the Catch below, so the form stays dirty and the Save
                ' button stays enabled.
                IsDirty = False 'now re-set the 'dirty' flag
                jsgConditions.Refresh()
            End If

            Return True

        Catch ex As Exception
            ' SaveColorRuleTable rethrows its errors, so file write failures surface here as a
            ' message and a False result.
            LogError.Write(ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Serialises every rule in AryConditions into the first table of oDataSetRule, then writes the
    ''' DataSet with its schema to TableNameRule. It is called after an edit is saved and after a
    ''' rule is removed, so the file always mirrors the whole list, not just one rule.
    ''' </summary>
    Private Sub SaveColorRuleTable()
        Dim oDataRow As DataRow
        Dim oDataTable As DataTable
        Dim myGridEXFormatCondition As GridExFunctions.myGridEXFormatCondition
        Dim cPreferencesTaskList As Classes.Preferences_TaskList
        Try
            'Get the table and clear out any existing records
            'It is eaiser to re-build the table rather than trying 
            'to save specific conditions when it comes to removing them
            oDataTable = oDataSetRule.Tables(0)
            ' Rebuilding from scratch means deleted rules disappear from the file without any
            ' per-row tracking.
            oDataTable.Clear()

            If Not AryConditions Is Nothing Then
                For Each myGridEXFormatCondition In AryConditions

                    oDataRow = oDataTable.NewRow()

                    oDataRow("AllowMerge") = myGridEXFormatCondition.AllowMerge
                    ' Each rule must have a Column here; rules created by uiBtnAdd get the grid's
                    ' second column.
                    oDataRow("Column2") = myGridEXFormatCondition.Column.Key
                    'Process the conditionOptions
                    Select Case myGridEXFormatCondition.ConditionOperator
                        ' Operators are stored as fixed numeric strings, so a rule with Between is
                        ' written as "6" and NotIsEmpty as "15". An operator outside this list
                        ' leaves the column unset.
                        Case Janus.Windows.GridEX.ConditionOperator.Equal
                            oDataRow("ConditionOperator") = "0"
                        Case Janus.Windows.GridEX.ConditionOperator.NotEqual
                            oDataRow("ConditionOperator") = "1"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThan
                            oDataRow("ConditionOperator") = "2"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo
                            oDataRow("ConditionOperator") = "3"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThan
                            oDataRow("ConditionOperator") = "4"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo
                            oDataRow("ConditionOperator") = "5"
                        Case Janus.Windows.GridEX.ConditionOperator.Between
                            oDataRow("ConditionOperator") = "6"
                        Case Janus.Windows.GridEX.ConditionOperator.NotBetween
                            oDataRow("ConditionOperator") = "7"
                        Case Janus.Windows.GridEX.ConditionOperator.Contains
                            oDataRow("ConditionOperator") = "8"
                        Case Janus.Windows.GridEX.ConditionOperator.NotContains
                            oDataRow("ConditionOperator") = "9"
                        Case Janus.Windows.GridEX.ConditionOperator.BeginsWith
                            oDataRow("ConditionOperator") = "10"
                        Case Janus.Windows.GridEX.ConditionOperator.EndsWith
                            oDataRow("ConditionOperator") = "11"
                        Case Janus.Windows.GridEX.ConditionOperator.IsNull
                            oDataRow("ConditionOperator") = "12"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsNull
                            oDataRow("ConditionOperator") = "13"
                        Case Janus.Windows.GridEX.ConditionOperator.IsEmpty
                            oDataRow("ConditionOperator") = "14"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
                            oDataRow("ConditionOperator") = "15"
                    End Select
                    oDataRow("isEnabled") = myGridEXFormatCondition.Enabled

                    ' Only presence matters here: the column key, not the filter condition itself,
                    ' is stored when a filter condition exists.
                    If Not myGridEXFormatCondition.FilterCondition Is Nothing Then
                        oDataRow("FilterCondition") = myGridEXFormatCondition.Column.Key
                    End If


                    oDataRow("FormatStyle_Appearance") = myGridEXFormatCondition.FormatStyle.Appearance.ToString()
                    ' Colors are stored as ARGB integers so they survive the XML round trip.
                    oDataRow("FormatStyle_BackColor") = myGridEXFormatCondition.FormatStyle.BackColor.ToArgb()
                    oDataRow("FormatStyle_BackColorGradient") = myGridEXFormatCondition.FormatStyle.BackColorGradient.ToArgb()
                    oDataRow("FormatStyle_BackgroundGradientMode") = myGridEXFormatCondition.FormatStyle.BackgroundGradientMode
                    oDataRow("FormatStyle_Blend") = myGridEXFormatCondition.FormatStyle.Blend
                    oDataRow("FormatStyle_BlendGradient") = myGridEXFormatCondition.FormatStyle.BlendGradient

                    ' If the style has no usable font, the font name and size columns are simply
                    ' left unset for this row.
                    Try
                        oDataRow("FormatStyle_Font") = myGridEXFormatCondition.FormatStyle.Font.Name
                        oDataRow("FormatStyle_FontSize") = myGridEXFormatCondition.FormatStyle.Font.Size
                    Catch ex As Exception

                    End Try


                    ' The tri-state font flags collapse to two values: Empty and False both store
                    ' False, and only True stores True. The same mapping applies to italic,
                    ' strikeout and underline below.
                    Select Case myGridEXFormatCondition.FormatStyle.FontBold
                        Case Janus.Windows.GridEX.TriState.Empty
                            oDataRow("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.True
                            oDataRow("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.False
                            oDataRow("FormatStyle_FontBold") = False
                    End Select

                    Select Case myGridEXFormatCondition.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.Empty
                            oDataRow("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.True
                            oDataRow("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.False
                            oDataRow("FormatStyle_FontItalic") = False
                    End Select
                    Select Case myGridEXFormatCondition.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.Empty
                            oDataRow("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.True
                            oDataRow("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.False
                            oDataRow("FormatStyle_FontStrikeout") = False
                    End Select
                    Select Case myGridEXFormatCondition.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.Empty
                            oDataRow("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.True
                            oDataRow("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.False
                            oDataRow("FormatStyle_FontUnderline") = False
                    End Select
                    oDataRow("FormatStyle_ForeColor") = myGridEXFormatCondition.FormatStyle.ForeColor.ToArgb()
                    oDataRow("FormatStyle_Key") = myGridEXFormatCondition.FormatStyle.Key
                    oDataRow("Key") = myGridEXFormatCondition.Key

                    ' A null or empty target key leaves TargetColumn unset, which is the same
                    ' stored form as "apply to all columns".
                    If Not myGridEXFormatCondition.TargetColumn Is Nothing Then
                        'has problems with deleting multiple rules if this is empty
                        If myGridEXFormatCondition.TargetColumn.Key IsNot String.Empty Then
                            oDataRow("TargetColumn") = myGridEXFormatCondition.TargetColumn.Key
                        End If
                    End If

                    ' Values are stored as strings, whatever type SaveColorRule converted them to.
                    oDataRow("Value1") = CStr(myGridEXFormatCondition.Value1)
                    oDataRow("Value2") = CStr(myGridEXFormatCondition.Value2)
                    oDataRow("FilterType") = myGridEXFormatCondition.FilterType()
                    oDataRow("FilterDateFrom") = myGridEXFormatCondition.FilterDateFrom()
                    oDataRow("FilterDateTo") = myGridEXFormatCondition.FilterDateTo()
                    oDataRow("FilterNumeric") = myGridEXFormatCondition.FilterNumeric()
                    oDataRow("FilterString") = myGridEXFormatCondition.FilterString()
                    oDataTable.Rows.Add(oDataRow)
                Next
            End If

            ' Written with the schema so the typed columns can be read back exactly.
            oDataSetRule.WriteXml(TableNameRule, XmlWriteMode.WriteSchema)

            ' When checked, the same DataSet is also written to the task-list color rules file.
            ' Its path comes from Preferences_TaskList, built from a folder under My Documents,
            ' the host's workgroup path and its current database.
            If chkApplyToTaskList.Checked Then
                cPreferencesTaskList = New Preferences_TaskList(Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.TaskList\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString, String.Empty)
                oDataSetRule.WriteXml(cPreferencesTaskList.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveColrRuleTable")
            ' Rethrown after logging so SaveColorRule can report failure and keep the rule dirty.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Removing first guarantees each handler is attached at most once, even when LoadColorRule
    ''' runs many times, because RemoveHandler on an unattached delegate has no effect.
    ''' </summary>
    Private Sub Addhandlers()
        Call Removehandlers()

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
    ''' Mirrors Addhandlers handler for handler; any handler added there must also be removed here,
    ''' or LoadColorRule would mark the form dirty while filling controls.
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

    ''' <summary>
    ''' Adds each value of the enum, as a boxed enum value, so SelectedItem can be assigned to and
    ''' from enum properties directly.
    ''' </summary>
    Private Sub PopulateEnumCombo(ByVal combo As ComboBox, _
    ByVal enumType As System.Type)
        Dim objValues As System.Array
        Dim objValue As Object

        Try
            objValues = [Enum].GetValues(enumType)

            For Each objValue In objValues
                combo.Items.Add(objValue)
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateEnumCombo")
        End Try

    End Sub
    ''' <summary>
    ''' Builds two column lists from mTable, each item an ObjectNamed with the GridEXColumn as Value
    ''' and a friendly caption as Name. ValueMember "Value" makes SelectedValue return the column
    ''' itself, which SaveColorRule and cmbFields_SelectedIndexChanged cast to GridEXColumn.
    ''' </summary>
    Private Sub PopulateCombos()
        Dim cColumn As GridEXColumn
        Dim mySort As Sorting.ColumnCaptionSort
        Dim myAryColumns As ArrayList
        Dim myAryColumnOrder As ArrayList
        Dim myComparer As Sorting.ColumnNameSort
        Dim myCompareInfo As CompareInfo

        Try
            mySort = New Sorting.ColumnCaptionSort( _
                            System.Globalization.CultureInfo.InvariantCulture.CompareInfo, _
                            System.Globalization.CompareOptions.StringSort)

            'Sort the list of columns
            myAryColumns = New ArrayList

            ' The tested-column list holds only columns shown in the field chooser.
            For Each cColumn In mTable.Columns
                If cColumn.ShowInFieldChooser = True Then
                    myAryColumns.Add(New ObjectNamed(cColumn, Sorting.GetColumnFriendlyName(cColumn, "Prefix", ACTData.ACTTableName.ACTGROUPASSIGNMEMTS.ToString)))
                End If
            Next

            myCompareInfo = CultureInfo.InvariantCulture.CompareInfo
            myComparer = New Sorting.ColumnNameSort(myCompareInfo, CompareOptions.StringSort)
            ' Sorted by name with the invariant culture, so the order does not depend on the
            ' user's locale.
            myAryColumns.Sort(myComparer)

            'bind it
            Me.cmbFields.DataSource = myAryColumns
            Me.cmbFields.ValueMember = "Value"
            Me.cmbFields.DisplayMember = "Name"

            'Populate the fields to be affected combo
            myAryColumnOrder = New ArrayList
            ' The target-column list holds visible columns in their on-screen position order,
            ' unsorted, so it matches what the user sees in the grid.
            For ii As Integer = 0 To mTable.Columns.Count - 1
                cColumn = mTable.Columns.GetColumnInPosition(ii)
                If cColumn.Visible = True Then
                    myAryColumnOrder.Add(New ObjectNamed(cColumn, Sorting.GetColumnFriendlyName(cColumn, "Prefix", ACTData.ACTTableName.ACTGROUPASSIGNMEMTS.ToString)))
                End If
            Next

            Me.cmbFieldsSelect.DataSource = myAryColumnOrder
            Me.cmbFieldsSelect.ValueMember = "Value"
            Me.cmbFieldsSelect.DisplayMember = "Name"

            ' Each enum combo has its own Try, so a failure filling one does not leave the others
            ' empty.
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
                PopulateEnumCombo(Me.cmbAppearence, GetType(Janus.Windows.GridEX.Appearance))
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
    ''' Shows a color as a solid swatch by giving the label the same fore and back color. An empty
    ''' color, as used by cleared rules, is shown as white with gray text, and a color whose Name is
    ''' "0" is shown as black.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal targetLabel As Label, ByVal targetColor As Color)
        Try
            If targetColor.IsEmpty = True Then
                'Another workaround for the XP empty color "disapearing bug".
                'Usually used with clear color rule option in the combos & checkbox! 
                targetLabel.BackColor = Color.White
                targetLabel.ForeColor = Color.Gray
            Else
                If targetColor.Name = "0" Then
                    targetColor = Color.Black
                End If
                targetLabel.BackColor = targetColor
                targetLabel.ForeColor = targetColor
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetColorToLabel")
        End Try

    End Sub


    ''' <summary>
    ''' Switches between date-range and value input: 1 enables the date controls and disables
    ''' txtValue1, 2 enables txtValue1 and disables the date controls, and 3 disables both. Any
    ''' other value disables both without touching groupConditionCriteria. The two radios themselves
    ''' are re-enabled in every case.
    ''' </summary>
    Private Sub SetRuleConditionOptions(ByVal [Condition] As Integer)
        Dim noDate As Boolean
        Dim noText As Boolean
        Dim noCombo As Boolean

        Try
            noDate = False
            noText = False
            noCombo = False

            Select Case [Condition]
                Case 1 : noDate = True : groupConditionCriteria.Enabled = True
                Case 2 : noText = True : groupConditionCriteria.Enabled = True

                Case 3 : noCombo = True : groupConditionCriteria.Enabled = True

            End Select

            lblCurrentDate.Enabled = noDate
            lblFuture.Enabled = noDate
            txtDateTo.Enabled = noDate
            txtValue1.Enabled = noText
            radDateRange.Enabled = True
            radValue.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "SetRuleConditionOptions")
        End Try

    End Sub
    ''' <summary>
    ''' "BOOLEAN" swaps the operator combo for cmbConditionBoolean and disables the value, date and
    ''' radio inputs, since boolean rules carry their comparison in that combo. Any other string,
    ''' matched case-sensitively, restores the normal operator and input controls.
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

    ''' <summary>
    ''' Shows each rule's Enabled flag as the row's check mark when the row is loaded.
    ''' </summary>
    Private Sub jsgConditions_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current row's check mark back into its rule's Enabled flag when the grid commits
    ''' the record.
    ''' </summary>
    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Dim cRow As GridEXRow

        Try
            cRow = jsgConditions.GetRow()
            CType(cRow.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled = cRow.IsChecked

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the grid selection moves. The rule being left is saved first, and the new row's
    ''' rule is loaded only if that save succeeds. After a failed validation the editor keeps
    ''' showing the previous rule's values so the user can correct them.
    ''' </summary>
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If SaveColorRule(_CurrentColorRule) = True Then
                If Not jsgConditions.GetRow Is Nothing Then
                    LoadColorRule(CType(jsgConditions.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition))
                End If
            End If

            ' Remove is only available while a row is selected.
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
    ''' Previews each rule in the list by styling its row from the rule's own FormatStyle.
    ''' </summary>
    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow

        Try
            If e.Row.RowType = RowType.Record Then
                Dim cRulesColorKey As GridExFunctions.myGridEXFormatCondition = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition)
                e.Row.RowStyle = New GridEXFormatStyle(cRulesColorKey.FormatStyle)
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try

    End Sub

    ''' <summary>
    ''' Ticking the selector column updates the edited rule's Enabled flag and marks the form dirty
    ''' so the change is written on the next save.
    ''' </summary>
    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles jsgConditions.CellValueChanged

        If e.Column.ActAsSelector = True Then
            _CurrentColorRule.Enabled = jsgConditions.GetRow.IsChecked
            IsDirty = True
        End If

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub
#End Region

    ''' <summary>
    ''' Saves pending edits first and stops if they fail validation. After confirmation, the
    ''' selected rule is deleted and the file is rewritten from the remaining list.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        Try
            'Save out the current rule
            If SaveColorRule(_CurrentColorRule) = True Then
                ' Grid deletion stays off except around the Delete call below, so rows can only be
                ' removed through this confirmed path.
                jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                If Not jsgConditions.GetRow Is Nothing Then
                    Dim myMessage As String = "Remove the color rule named: '" + jsgConditions.GetRow.DataRow.key + "' ?"
                    ' Button2 makes "No" the default answer.
                    If MessageBox.Show(myMessage, "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                        jsgConditions.Delete()
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                        ' Cleared before the rewrite because the deleted rule's pending edits no
                        ' longer need saving.
                        IsDirty = False
                        'Save the new set of rules (less the one now deleted)
                        Call SaveColorRuleTable()
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' A successful save leaves the form clean; a failed one keeps it dirty so the Save button
    ''' stays enabled.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnSave.Click

        IsDirty = Not SaveColorRule(_CurrentColorRule)

    End Sub

    ''' <summary>
    ''' Attempts to save pending edits, then closes whether or not that save succeeded.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnClose.Click
        SaveColorRule(_CurrentColorRule)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves pending edits first, then appends a new rule with black text named "Untitled" that
    ''' tests the grid's second root column. The grid then selects it for editing.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        Try
            'Save out the current rule
            If SaveColorRule(_CurrentColorRule) = True Then
                Dim cNewColorRule As New GridExFunctions.myGridEXFormatCondition(System.Drawing.Color.Black)
                ' oGrid must be set and its root table must have at least two columns, since index
                ' 1 is taken here.
                cNewColorRule.Column = m_Grid.RootTable.Columns(1)
                cNewColorRule.Key = "Untitled"
                AryConditions.Add(cNewColorRule)

                jsgConditions.Refetch()
                ' Selecting the last record raises SelectionChanged, which finds nothing dirty to
                ' save and loads the new rule into the editor.
                jsgConditions.Row = jsgConditions.RecordCount - 1

                jsgConditions.Focus()
                txtName.Focus()
                ' Set after loading so the new rule is written even if the user changes nothing
                ' before moving on.
                IsDirty = True

            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the second value box for the chosen operator and marks the rule edited.
    ''' </summary>
    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not cmbCondition.SelectedItem Is Nothing Then
                ShowValueBoxes(CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator))

            End If

            IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "cmbCondition_SelectedIndexChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the second value box for Between and NotBetween, and sets twoValues, for the chosen
    ''' operator: from cmbCondition's handler and from LoadColorRule.
    ''' </summary>
    Private Sub ShowValueBoxes(ByVal Condition As Janus.Windows.GridEX.ConditionOperator)
        Select Case Condition
            Case Janus.Windows.GridEX.ConditionOperator.Between, Janus.Windows.GridEX.ConditionOperator.NotBetween
                TxtValue2.Visible = True
                txtValue1.Width = 84
                twoValues = True
            Case Else
                TxtValue2.Visible = False
                txtValue1.Width = 168
                twoValues = False
        End Select
    End Sub

    ''' <summary>
    ''' Changing the tested column switches the editor between boolean mode and normal mode
    ''' according to the column's type name. It marks the rule dirty by setting _isDirty and
    ''' enabling Save directly.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not cmbFields.SelectedItem Is Nothing Then
                'Populate Condition
                If CType(cmbFields.SelectedValue, GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    Call EnableConditions("BOOLEAN")
                Else
                    Call EnableConditions("STRING")
                End If
            Else
                cmbCondition.SelectedItem = Nothing
            End If

            uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Wired with Handles, so unlike the handlers managed by Addhandlers it also fires while
    ''' LoadColorRule selects the boolean comparison. Loading a boolean rule therefore leaves the
    ''' form dirty.
    ''' </summary>
    Private Sub cmbConditionBoolean_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbConditionBoolean.SelectedIndexChanged
        uiBtnSave.Enabled = True
        _isDirty = True
    End Sub
    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try


            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbItemBkgStyle_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbAppearence_SelectedIndexChanged")
        End Try

    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "txtName_TextChanged")
        End Try

    End Sub

#Region "Color Click Handlers"
    ''' <summary>
    ''' Opens the color dialog seeded with the rule's text color, or with white if none is set, and
    ''' applies a confirmed choice to the rule, the font preview and the swatch. The form is marked
    ''' dirty even when the dialog is cancelled.
    ''' </summary>
    Private Sub TextColorClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim oColor As Color = _CurrentColorRule.FormatStyle.ForeColor
            If oColor.IsEmpty = True Then
                cldStyle.Color = Color.White
            Else
                cldStyle.Color = _CurrentColorRule.FormatStyle.ForeColor
            End If

            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.ForeColor = cldStyle.Color
                lblRowsFont.ForeColor = cldStyle.Color

                SetColorToLabel(Me.lblTextColor, _CurrentColorRule.FormatStyle.ForeColor)
            End If
            IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "TextColorClick")
        End Try
    End Sub

    ''' <summary>
    ''' Background colors are written straight into the edited rule's FormatStyle, so they take
    ''' effect on the next successful save. Both background swatches show the same color.
    ''' </summary>
    Private Sub BackColorClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColor

            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColor = cldStyle.Color

                SetColorToLabel(Me.lblBkgColor1, _CurrentColorRule.FormatStyle.BackColor)
                SetColorToLabel(Me.lblBkgColorTop, _CurrentColorRule.FormatStyle.BackColor)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "BackColorClick")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the second gradient color used together with the background gradient mode.
    ''' </summary>
    Private Sub BackColor2Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColorGradient

            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColorGradient = cldStyle.Color

                SetColorToLabel(Me.lblBkgColor2, _CurrentColorRule.FormatStyle.BackColorGradient)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "BackColor2Click")
        End Try
    End Sub

    ''' <summary>
    ''' Applies a chosen font to the preview and the rule. The stored Font is rebuilt from name and
    ''' size only, so its style is regular, and bold, italic, strikeout and underline are kept in
    ''' the separate tri-state flags that LoadColorRule and SaveColorRuleTable read.
    ''' </summary>
    Private Sub btnRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.FontDialog1.Font = Me.lblRowsFont.Font
            Me.FontDialog1.ShowColor = False
            If Me.FontDialog1.ShowDialog() = DialogResult.OK Then
                Me.lblRowsFont.Font = Me.FontDialog1.Font
                Me.lblRowsFont.Font = Me.FontDialog1.Font
                Me.lblRowsFont.Text = Me.FontDialog1.Font.Size.ToString & " pt. " & Me.FontDialog1.Font.Name


                _CurrentColorRule.FormatStyle.Font = Me.FontDialog1.Font
                _CurrentColorRule.FormatStyle.Font = New Font(Me.FontDialog1.Font.Name, Me.FontDialog1.Font.Size)
                _CurrentColorRule.FormatStyle.FontSize = Me.FontDialog1.Font.Size

                ' IIf picks TriState.True or TriState.False from each font flag, so after this
                ' dialog none of these flags is left Empty.
                _CurrentColorRule.FormatStyle.FontBold = CType(IIf(Me.FontDialog1.Font.Bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontItalic = CType(IIf(Me.FontDialog1.Font.Italic, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontStrikeout = CType(IIf(Me.FontDialog1.Font.Strikeout, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontUnderline = CType(IIf(Me.FontDialog1.Font.Underline, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)

                IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnRowsFont_Click")
        End Try
    End Sub

    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFieldsSelect_SelectedIndexChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Unchecking "all columns" enables the target column picker; SaveColorRule then stores its
    ''' selection as the rule's TargetColumn.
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
            LogError.Write(ex, "chkColumnsAll_CheckedChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Switches the condition inputs to date-range mode; SaveColorRule stores FilterType "DATE"
    ''' while this radio is checked.
    ''' </summary>
    Private Sub radDateRange_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetRuleConditionOptions(1)
        IsDirty = True
    End Sub
    ''' <summary>
    ''' Switches the condition inputs to value mode, in which SaveColorRule converts the typed
    ''' values to the column's type.
    ''' </summary>
    Private Sub radValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetRuleConditionOptions(2)
        IsDirty = True
    End Sub
    Private Sub txtDateTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub
    Private Sub txtValue1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    Private Sub TxtValue2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub
    Private Sub lblRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    ''' <summary>
    ''' Wired with Handles, so toggling it marks the form dirty and the next save also writes the
    ''' task-list copy when it is checked.
    ''' </summary>
    Private Sub chkApplyToTaskList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyToTaskList.CheckedChanged
        IsDirty = True
    End Sub
#End Region

End Class
