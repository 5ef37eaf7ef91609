' Edits a list of conditional formatting rules for a grid table. The left grid lists the rules in
' AryConditions, and the group boxes show the selected rule. The caller sets AryConditions, oGrid,
' oDataSetRule, TableNameRule and the saved row positions, then calls ShowDialog(table), which
' fills the combos from that table's columns and binds the list. On each row change, the controls
' are written back into the shared _CurrentColorRule by SaveColorRule before the next rule is
' loaded by LoadColorRule. SaveColorRuleTable then rebuilds the dataset's first table from the
' whole list and writes it as XML. Change handlers are detached while a rule loads, so control
' values set in code do not mark the rule dirty.
Imports System.Resources
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Public Class frmRulesCVP
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
#Region "Declarations"
    ''' <summary>
    ''' Table whose columns fill the field combos; ShowDialog sets it before PopulateCombos reads
    ''' it.
    ''' </summary>
    Dim mTable As Janus.Windows.GridEX.GridEXTable
    ''' <summary>
    ''' The rule objects shared with the caller. The conditions grid is bound to this list, Add
    ''' appends to it, and SaveColorRuleTable writes one table row per entry.
    ''' </summary>
    Private m_AryConditions As ArrayList

    ''' <summary>
    ''' Used only when adding a rule: the new rule takes column 1 of this grid's root table, so that
    ''' table needs at least two columns.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Its first table is cleared and refilled on every save, then written out with its schema.
    ''' </summary>
    Private m_DataSetRule As DataSet

    ''' <summary>
    ''' File path that SaveColorRuleTable writes the rules dataset to.
    ''' </summary>
    Private m_TableNameRule As String = String.Empty
    ''' <summary>
    ''' Set by ShowValueBoxes for Between and NotBetween; SaveColorRule parses Value2 only when it
    ''' is True and clears Value2 otherwise.
    ''' </summary>
    Dim twoValues As Boolean
    ''' <summary>
    ''' Rule currently shown in the controls. It is Nothing until the first LoadColorRule, which
    ''' makes SaveColorRule a no-op, and the colour and font handlers write straight into its
    ''' FormatStyle.
    ''' </summary>
    Private _CurrentColorRule As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
    ''' <summary>
    ''' Row to reselect when the dialog opens; -1 means none.
    ''' </summary>
    Private m_CurrentRow As Integer = 0
    ''' <summary>
    ''' Top visible row to restore when the dialog opens; 0 leaves the grid's default.
    ''' </summary>
    Private m_FirstRow As Integer = 0
    ''' <summary>
    ''' Backing field for IsDirty. Some handlers set this field directly and enable the Save button
    ''' themselves, which has the same effect as the property.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Supplies the workgroup path and current database name used for the optional task list copy
    ''' of the rules file.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
#End Region
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Kept for SaveColorRuleTable; the other inputs arrive through properties before
        ' ShowDialog is called.
        Me.HostFramework = HostFramework
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Setting the flag also enables or disables the Save button, so the button always matches
    ''' whether the shown rule has unsaved edits.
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
    ''' The caller must set this before ShowDialog, since the grid binds to it and Add and Remove
    ''' change it in place.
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
    Public Property CurrentRow() As Integer
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal value As Integer)
            m_CurrentRow = value
        End Set
    End Property
    Public Property FirstRow() As Integer
        Get
            Return m_FirstRow
        End Get
        Set(ByVal value As Integer)
            m_FirstRow = value
        End Set
    End Property

#End Region

#Region "Overloaded methods"
    ''' <summary>
    ''' Order matters here: the combos are filled before anything can load a rule into them, and the
    ''' first row position is set before the SelectionChanged handler is attached, so that move
    ''' neither saves nor loads a rule. Restoring m_CurrentRow afterwards does fire the handler,
    ''' which loads that rule. For example, with m_CurrentRow 2 and five rules, the third rule is
    ''' loaded; with only two rules, nothing is selected. Only ArgumentException is logged here;
    ''' other exceptions reach the caller.
    ''' </summary>
    Overloads Sub ShowDialog(ByVal table As Janus.Windows.GridEX.GridEXTable)
        Try

            mTable = table
            PopulateCombos()
            jsgConditions.SetDataBinding(AryConditions, "")
            jsgConditions.Row = -3
            AddHandler jsgConditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged
            Try
                ' A value of -1 skips restoring the row, and so does a row number no longer in
                ' the list; any error from setting the position is swallowed so the dialog still
                ' opens.
                If m_CurrentRow <> -1 Then
                    If jsgConditions.RowCount > m_CurrentRow Then
                        jsgConditions.Row = m_CurrentRow
                    End If
                End If
                If m_FirstRow <> 0 Then
                    jsgConditions.FirstRow = m_FirstRow
                End If

            Catch ex As Exception

            End Try

            ' Shows the form modally; the call returns once the form closes.
            Me.ShowDialog()

        Catch ex As ArgumentException
            LogError.Write(ex, "frmRules2:ShowFormatConditionsForm")
        End Try
    End Sub
#End Region
#Region "Private Functions"

#Region "Load/Save/Close"

    ''' <summary>
    ''' Loads the color rule given into the form's controls.
    ''' </summary>
    ''' <param name="cColorRule">Color rule to load.</param>
    Private Sub LoadColorRule(ByVal cColorRule As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition)
        ' Handlers come off first so that filling the controls below does not fire their change
        ' events and set IsDirty; Addhandlers at the end puts them back.
        Try
            Removehandlers()
            groupConditionCriteria.Enabled = True
            groupConditionRuleName.Enabled = True
            groupConditionColor.Enabled = True
            txtName.Text = cColorRule.Key
            If cColorRule.Column Is Nothing Then
                cmbFields.SelectedIndex = -1
            Else
                Dim c As Object
                ' Matches by object identity against each item's Value, so only the same column
                ' instance is selected; if none matches, the previous selection stays.
                For Each c In cmbFields.Items
                    If CType(c, Gallanex.Common.Classes.Objects.ObjectNamed).Value Is cColorRule.Column Then
                        cmbFields.SelectedItem = c
                    End If
                Next
            End If

            ' A rule with no target column applies to all columns, so the All box is checked and
            ' the column picker is disabled.
            If cColorRule.TargetColumn Is Nothing Then
                cmbFieldsSelect.SelectedIndex = -1
                chkColumnsAll.CheckState = CheckState.Checked
                cmbFieldsSelect.Enabled = False
            Else
                cmbFieldsSelect.SelectedValue = cColorRule.TargetColumn
                chkColumnsAll.CheckState = CheckState.Unchecked
                cmbFieldsSelect.Enabled = True
            End If

            ' The operator, gradient and appearance combos hold boxed enum values from
            ' PopulateEnumCombo, so assigning an enum value selects the matching item.
            cmbCondition.SelectedItem = cColorRule.ConditionOperator
            ' Also sets twoValues, which decides later whether SaveColorRule reads Value2.
            ShowValueBoxes(cColorRule.ConditionOperator)

            cmbItemBkgStyle.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode
            cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance

            ' CStr of Nothing gives an empty string, so a rule without values shows empty boxes.
            txtValue1.Text = CStr(cColorRule.Value1)
            TxtValue2.Text = CStr(cColorRule.Value2)

            SetColorToLabel(Me.lblTextColor, cColorRule.FormatStyle.ForeColor)
            SetColorToLabel(Me.lblBkgColor1, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(Me.lblBkgColorTop, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(Me.lblBkgColor2, cColorRule.FormatStyle.BackColorGradient)
            ' Every style the rule sets is shown, so a bold italic rule shows as bold italic.
            Dim fontStyleToShow As FontStyle = FontStyle.Regular
            If cColorRule.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Bold
            If cColorRule.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Italic
            If cColorRule.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Strikeout
            If cColorRule.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then fontStyleToShow = fontStyleToShow Or FontStyle.Underline
            ' Built from the rule's font name and size, with the style taken from the four
            ' TriState flags rather than from the stored Font.
            lblRowsFont.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, fontStyleToShow)

            lblRowsFont.Text = cColorRule.FormatStyle.Font.Size.ToString & " pt. " & cColorRule.FormatStyle.Font.Name

            ' FilterType picks the condition mode. DATE enables the date box and clears the value
            ' boxes; BOOLEAN shows the boolean picker set to the stored text, such as "Is TRUE";
            ' any other type uses the value boxes.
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
                    txtDateTo.Text = ""
                    txtValue1.Text = CStr(cColorRule.Value1)
                    TxtValue2.Text = CStr(cColorRule.Value1)
                    cmbConditionBoolean.SelectedItem = cColorRule.Value2
                Case Else
                    SetRuleConditionOptions(2)
                    radValue.Checked = True
                    txtDateTo.Text = ""
                    txtValue1.Text = CStr(cColorRule.Value1)
                    TxtValue2.Text = CStr(cColorRule.Value2)
            End Select

            ' Compares upper-cased, runs after the Select above and overrides its enabling; for
            ' example, a stored type of "boolean" still gets the boolean controls here.
            If cColorRule.FilterType.ToUpper = "BOOLEAN" Then
                EnableConditions("BOOLEAN")
            Else
                EnableConditions("STRING")
            End If
            ' Assigned only after every control is filled, so the shared rule and the controls
            ' agree from this point.
            _CurrentColorRule = cColorRule
            Addhandlers()
        Catch ex As Exception
            LogError.Write(ex, "LoadColorRule")
        End Try
    End Sub
    ''' <summary>
    ''' Saves ColorRule.
    ''' </summary>
    ''' <param name="cColor">ColorRule to save.</param>
    ''' <returns>true / false.</returns>
    Private Function SaveColorRule(ByVal cColor As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition) As Boolean

        Try
            ' Returns True when there is no current rule or nothing has changed, so callers move
            ' on. It returns False when a value fails validation, and also when an exception is
            ' logged; the Catch then tells the user the rule could not be saved.
            If Not cColor Is Nothing Then
                ' Save If needed.
                If IsDirty Then
                    ' Values are copied from the controls into the rule object, which is the same
                    ' instance held in AryConditions, so the grid sees the changes at once.
                    cColor.Key = txtName.Text
                    cColor.Column = cmbFields.SelectedValue
                    ' The chosen column's .NET type decides the branch; a System.Boolean column
                    ' reports "Boolean". A null selection throws here, and the Catch then returns
                    ' False.
                    If CType(cmbFields.SelectedValue, Janus.Windows.GridEX.GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                        cColor.FilterType = "BOOLEAN"
                        ' Both values keep the picker's text, and the text alone selects the
                        ' operator. For example, "Is TRUE" and "Is FALSE" both map to Equal, and
                        ' only the stored text tells them apart.
                        cColor.Value1 = cmbConditionBoolean.Text
                        cColor.Value2 = cmbConditionBoolean.Text
                        Select Case cColor.Value2
                            Case "Is TRUE"
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal

                            Case "Is FALSE"
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Equal

                            Case "IsNot TRUE"
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotEqual

                            Case "IsNot FALSE"
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotEqual

                            Case "Is NULL"
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.IsEmpty

                            Case "IsNot NULL"
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
                        End Select
                    Else
                        ' Values are parsed only in value mode; in date mode the rule keeps
                        ' whatever Value1 and Value2 it already had.
                        If radValue.Checked Then
                            Try
                                Dim oTemp As Object
                                ' Converts the trimmed text to the column's own type. For example,
                                ' "12" on an Int32 column stores the integer 12, while "abc"
                                ' fails, shows the message, puts the caret at the end and returns
                                ' False.
                                oTemp = System.Convert.ChangeType(txtValue1.Text.Trim, cColor.Column.Type)
                                cColor.Value1 = oTemp
                            Catch
                                MessageBox.Show("Value 1 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txtValue1.Focus()
                                txtValue1.SelectionStart = txtValue1.Text.Length
                                txtValue1.ScrollToCaret()
                                Return False
                            End Try
                            ' A second value is parsed only for Between and NotBetween; any other
                            ' operator clears Value2.
                            If twoValues Then
                                Try
                                    Dim oTemp As Object
                                    oTemp = System.Convert.ChangeType(TxtValue2.Text.Trim, cColor.Column.Type)
                                    cColor.Value2 = oTemp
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
                        ' The operator is taken from the combo only on this non-boolean branch;
                        ' the boolean branch set it above.
                        cColor.ConditionOperator = cmbCondition.SelectedItem
                        If radDateRange.Checked Then
                            cColor.FilterType = "DATE"
                        ElseIf radValue.Checked Then
                            cColor.FilterType = "VALUE"
                        End If

                        ' Val reads the leading number of the text, so "30" gives 30, "30 days"
                        ' gives 30 and an empty box gives 0.
                        cColor.FilterDateTo = CInt(Val(txtDateTo.Text))
                    End If

                    ' Unchecked All means the format applies to the picked column; checked stores
                    ' Nothing, which LoadColorRule reads back as all columns.
                    If chkColumnsAll.CheckState = CheckState.Unchecked Then
                        cColor.TargetColumn = cmbFieldsSelect.SelectedValue
                    Else
                        cColor.TargetColumn = Nothing
                    End If
                    cColor.FormatStyle.BackgroundGradientMode = cmbItemBkgStyle.SelectedItem
                    cColor.FormatStyle.Appearance = cmbAppearence.SelectedItem
                    ' A Contains rule with no value is turned into an IsNull rule instead of being
                    ' rejected.
                    If cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim = String.Empty) Then
                        cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.IsNull
                    End If
                    If cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim = String.Empty) Then
                        MessageBox.Show("Value field cannot be left empty when using 'Contains'. Please enter a value in this field or select 'IsNull' as the comparison.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue1.Focus()
                        Return False
                    Else
                        ' The whole list is written, not only this rule; the dirty flag is cleared
                        ' afterwards, and the grid refresh shows the rule's new style in its row.
                        SaveColorRuleTable()
                        IsDirty = False
                        jsgConditions.Refresh()
                    End If

                End If
            End If

            ' Also reached when nothing was dirty, so callers go on to load another rule or close.
            Return True

        Catch ex As Exception
            LogError.Write(ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' This function writes the ColorsTable to save the new colorRule.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveColorRuleTable()

        Dim objTable As System.Data.DataTable
        Dim objRow As System.Data.DataRow

        Try

            ' The first table must already have the columns named below; NewRow and the item
            ' assignments rely on them.
            objTable = Me.oDataSetRule.Tables.Item(0)

            ' Empty table.
            objTable.Clear()

            If Not (AryConditions Is Nothing) Then

                ' Create each condition.
                Dim cColorRule As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition

                ' One row is written per rule, in list order. When the list is Nothing the table
                ' stays empty, but it is still written out below.
                For Each cColorRule In AryConditions

                    objRow = objTable.NewRow

                    objRow.Item("AllowMerge") = cColorRule.AllowMerge

                    If Not cColorRule.Column Is Nothing Then
                        objRow.Item("Column2") = cColorRule.Column.Key
                    End If

                    ' Each operator is stored as a numeric text code from "0" to "15"; an operator
                    ' not listed here leaves the column unset for that row.
                    Select Case cColorRule.ConditionOperator
                        Case Janus.Windows.GridEX.ConditionOperator.Equal
                            objRow.Item("ConditionOperator") = "0"
                        Case Janus.Windows.GridEX.ConditionOperator.NotEqual
                            objRow.Item("ConditionOperator") = "1"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThan
                            objRow.Item("ConditionOperator") = "2"
                        Case Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo
                            objRow.Item("ConditionOperator") = "3"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThan
                            objRow.Item("ConditionOperator") = "4"
                        Case Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo
                            objRow.Item("ConditionOperator") = "5"
                        Case Janus.Windows.GridEX.ConditionOperator.Between
                            objRow.Item("ConditionOperator") = "6"
                        Case Janus.Windows.GridEX.ConditionOperator.NotBetween
                            objRow.Item("ConditionOperator") = "7"
                        Case Janus.Windows.GridEX.ConditionOperator.Contains
                            objRow.Item("ConditionOperator") = "8"
                        Case Janus.Windows.GridEX.ConditionOperator.NotContains
                            objRow.Item("ConditionOperator") = "9"
                        Case Janus.Windows.GridEX.ConditionOperator.BeginsWith
                            objRow.Item("ConditionOperator") = "10"
                        Case Janus.Windows.GridEX.ConditionOperator.EndsWith
                            objRow.Item("ConditionOperator") = "11"
                        Case Janus.Windows.GridEX.ConditionOperator.IsEmpty
                            objRow.Item("ConditionOperator") = "12"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsEmpty
                            objRow.Item("ConditionOperator") = "13"
                        Case Janus.Windows.GridEX.ConditionOperator.IsNull
                            objRow.Item("ConditionOperator") = "14"
                        Case Janus.Windows.GridEX.ConditionOperator.NotIsNull
                            objRow.Item("ConditionOperator") = "15"
                    End Select

                    objRow.Item("isEnabled") = cColorRule.Enabled

                    If Not cColorRule.FilterCondition Is Nothing Then
                        objRow.Item("FilterCondition") = cColorRule.Column.Key
                    End If

                    objRow.Item("FormatStyle_Appearance") = cColorRule.FormatStyle.Appearance.ToString
                    ' Colours are stored as ARGB integers; an empty colour gives 0.
                    objRow.Item("FormatStyle_BackColor") = cColorRule.FormatStyle.BackColor.ToArgb
                    objRow.Item("FormatStyle_BackColorGradient") = cColorRule.FormatStyle.BackColorGradient.ToArgb
                    objRow.Item("FormatStyle_BackgroundGradientMode") = cColorRule.FormatStyle.BackgroundGradientMode
                    objRow.Item("FormatStyle_Blend") = cColorRule.FormatStyle.Blend
                    objRow.Item("FormatStyle_BlendGradient") = cColorRule.FormatStyle.BlendGradient

                    ' Font name or size errors are ignored, so the row is still added without
                    ' them.
                    Try
                        objRow.Item("FormatStyle_Font") = cColorRule.FormatStyle.Font.Name
                        objRow.Item("FormatStyle_FontSize") = cColorRule.FormatStyle.Font.Size

                    Catch exc As Exception

                    End Try

                    ' TriState Empty and False are both saved as False, so after a reload an unset
                    ' flag and an explicit False look the same.
                    Select Case cColorRule.FormatStyle.FontBold
                        Case Janus.Windows.GridEX.TriState.Empty
                            objRow.Item("FormatStyle_FontBold") = False
                        Case Janus.Windows.GridEX.TriState.True
                            objRow.Item("FormatStyle_FontBold") = True
                        Case Janus.Windows.GridEX.TriState.False
                            objRow.Item("FormatStyle_FontBold") = False
                    End Select

                    Select Case cColorRule.FormatStyle.FontItalic
                        Case Janus.Windows.GridEX.TriState.Empty
                            objRow.Item("FormatStyle_FontItalic") = False
                        Case Janus.Windows.GridEX.TriState.True
                            objRow.Item("FormatStyle_FontItalic") = True
                        Case Janus.Windows.GridEX.TriState.False
                            objRow.Item("FormatStyle_FontItalic") = False
                    End Select

                    Select Case cColorRule.FormatStyle.FontStrikeout
                        Case Janus.Windows.GridEX.TriState.Empty
                            objRow.Item("FormatStyle_FontStrikeout") = False
                        Case Janus.Windows.GridEX.TriState.True
                            objRow.Item("FormatStyle_FontStrikeout") = True
                        Case Janus.Windows.GridEX.TriState.False
                            objRow.Item("FormatStyle_FontStrikeout") = False
                    End Select

                    Select Case cColorRule.FormatStyle.FontUnderline
                        Case Janus.Windows.GridEX.TriState.Empty
                            objRow.Item("FormatStyle_FontUnderline") = False
                        Case Janus.Windows.GridEX.TriState.True
                            objRow.Item("FormatStyle_FontUnderline") = True
                        Case Janus.Windows.GridEX.TriState.False
                            objRow.Item("FormatStyle_FontUnderline") = False
                    End Select

                    objRow.Item("FormatStyle_ForeColor") = cColorRule.FormatStyle.ForeColor.ToArgb
                    objRow.Item("FormatStyle_Key") = cColorRule.FormatStyle.Key
                    objRow.Item("Key") = cColorRule.Key

                    If Not cColorRule.TargetColumn Is Nothing Then
                        If Not cColorRule.TargetColumn.Key Is String.Empty Then
                            objRow.Item("TargetColumn") = cColorRule.TargetColumn.Key
                        End If
                    End If

                    ' CStr of Nothing stores an empty string, and typed values such as 12 become
                    ' their text form.
                    objRow.Item("Value1") = CStr(cColorRule.Value1)
                    objRow.Item("Value2") = CStr(cColorRule.Value2)

                    objRow.Item("FilterType") = cColorRule.FilterType
                    objRow.Item("FilterDateFrom") = cColorRule.FilterDateFrom
                    objRow.Item("FilterDateTo") = cColorRule.FilterDateTo
                    objRow.Item("FilterNumeric") = cColorRule.FilterNumeric
                    objRow.Item("FilterString") = cColorRule.FilterString

                    objTable.Rows.Add(objRow)

                Next

            End If

            ' WriteSchema keeps the column types in the file, so reading it back restores them.
            Me.oDataSetRule.WriteXml(TableNameRule, XmlWriteMode.WriteSchema)
            ' When checked, the same dataset is also written to the task list preferences file,
            ' whose path is built from the preference folder, the workgroup path and the current
            ' database.
            If chkApplyToTaskList.Checked Then
                Dim prefFile As New Classes.Preferences_TaskList(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.TaskList\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString, String.Empty)
                Me.oDataSetRule.WriteXml(prefFile.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SaveColrRuleTable")
            ' Rethrown so that SaveColorRule's Catch shows its message and returns False, and the
            ' caller does not move on.
            Throw
        End Try

    End Sub
#End Region

#Region " Private functions "
    ''' <summary>
    ''' Removing first means a second call does not attach each handler twice; RemoveHandler is a
    ''' no-op for a handler that is not attached. Handlers wired with Handles, such as the boolean
    ''' picker and the task list box, are not in this list and stay attached while a rule loads.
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
    ''' Must name the same handlers as Addhandlers; a handler added there but missing here would
    ''' fire while LoadColorRule fills the controls.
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
    ''' This method populates a combo with the values from any enumerator type.
    ''' This method gets all the values of the given enumType and
    ''' loads them into the given combo.
    ''' </summary>
    ''' <param name="combo">Combo to be populated.</param>
    ''' <param name="enumType">Enum Type from where to get the values to load in
    ''' the given combo.</param>
    Private Sub PopulateEnumCombo(ByVal combo As System.Windows.Forms.ComboBox, _
                                  ByVal enumType As System.Type)

        ' Items are appended, not replaced, and each is a boxed enum value, so the combo shows the
        ' value names and SelectedItem can be compared with enum values.
        Try

            Dim values As Array = System.Enum.GetValues(enumType)

            For Each enumValue As Object In values
                combo.Items.Add(enumValue)
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateEnumCombo")
        End Try

    End Sub

    ''' <summary>
    ''' This method populates the column, condition and format combos with their appropriate values.
    ''' </summary>
    Private Sub PopulateCombos()

        ' Fills cmbFields with every column, sorted by friendly name, and cmbFieldsSelect with
        ' only the visible columns in their display order. Each item pairs the column object with
        ' its display text.
        Try

            Dim columnDisplayText As String

            ' 1st Load the Filter Columns combo.
            Dim oSort As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(Globalization.CultureInfo.InvariantCulture.CompareInfo, Globalization.CompareOptions.StringSort)

            Dim col As Janus.Windows.GridEX.GridEXColumn
            Dim myArrayList As New ArrayList
            For Each col In mTable.Columns
                columnDisplayText = Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(col, "Prefix", Classes.ACTData.ACTTableName.Classifications.ToString)
                myArrayList.Add(New Classes.Objects.ObjectNamed(col, columnDisplayText))
            Next

            Dim compInfo As Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim SortObj As New Gallanex.Common.GridEx.Sorting.ColumnNameSort(compInfo, Globalization.CompareOptions.StringSort)
            ' Sorting happens before binding, so the combo shows the sorted order.
            myArrayList.Sort(SortObj)

            cmbFields.DataSource = myArrayList
            cmbFields.ValueMember = "Value"
            cmbFields.DisplayMember = "Name"

            Dim myArrayListSelect As New ArrayList
            Dim index As Integer

            ' GetColumnInPosition walks the columns by on-screen position, so this list is not
            ' sorted and follows the grid layout.
            For index = 0 To mTable.Columns.Count - 1
                col = mTable.Columns.GetColumnInPosition(index)
                If col.Visible = True Then
                    myArrayListSelect.Add(New Classes.Objects.ObjectNamed(col, Gallanex.Common.GridEx.Sorting.GetColumnFriendlyName(col, "Prefix", Classes.ACTData.ACTTableName.Classifications.ToString)))
                End If
            Next

            cmbFieldsSelect.DataSource = myArrayListSelect
            cmbFieldsSelect.ValueMember = "Value"
            cmbFieldsSelect.DisplayMember = "Name"

            ' 2nd Load the Condition combo and the Format combo.
            Dim OperatorType As Janus.Windows.GridEX.ConditionOperator
            ' A default enum variable supplies the type, and each enum combo is filled in its own
            ' Try, so one failure leaves the others filled.
            Try
                PopulateEnumCombo(Me.cmbCondition, OperatorType.GetType)
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbCondition")
            End Try

            Try
                Dim BackgroundGradientModeType As Janus.Windows.GridEX.BackgroundGradientMode
                PopulateEnumCombo(Me.cmbItemBkgStyle, BackgroundGradientModeType.GetType)
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbItemBkgStyle")
            End Try

            Try
                Dim AppearanceType As Janus.Windows.GridEX.Appearance
                PopulateEnumCombo(Me.cmbAppearence, AppearanceType.GetType)
            Catch ex As Exception
                LogError.Write(ex, "frmRules2:PopulateCombos:cmbAppearence")
            End Try

        Catch ex As Exception
            LogError.Write(ex, "frmRules2:PopulateCombos")
        End Try
    End Sub
    ''' <summary>
    ''' Gets the really typed values for condition by using
    ''' the appropriate conversion.
    ''' </summary>
    ''' <returns>True if able to set the typed values, false if
    ''' at least on conversion failed.</returns>
    Private Function GetConditionValues() As Boolean
        Try
            Return True
        Catch ex As Exception
            LogError.Write(ex, "GetConditionValues")
        End Try
    End Function
    ''' <summary>
    ''' This function is used to show the backcolor and textColor
    ''' </summary>
    ''' <param name="label"></param>
    ''' <param name="color"></param>
    ''' <remarks></remarks>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)

        ' An empty colour shows as a white swatch with gray text. Any other colour is set as both
        ' back and fore colour, so the label shows a solid block.
        Try

            If color.IsEmpty Then
                label.BackColor = Drawing.Color.White
                label.ForeColor = Drawing.Color.Gray
            Else
                ' A colour whose Name is "0", as from an ARGB value of 0, is shown as black.
                If CType(color.Name, String) = "0" Then
                    color = Drawing.Color.Black
                End If
                label.BackColor = color
                label.ForeColor = color
            End If

        Catch ex As Exception
            LogError.Write(ex, "SetColorToLabel")
        End Try

    End Sub
    ''' <summary>
    ''' This function enables the condition controls that belong
    ''' to the chosen way of applying the color rule.
    ''' </summary>
    ''' <param name="Condition">1,2,3</param>
    ''' <remarks></remarks>
    Private Sub SetRuleConditionOptions(ByVal Condition As Integer)
        ' Mode 1 enables the date box and its labels and disables Value1; mode 2 does the reverse.
        ' Any other number disables both, and the two radios are always enabled.
        Try
            Dim DateVis As Boolean = False
            Dim ValVis As Boolean = False
            Dim ComVis As Boolean = False

            Select Case Condition
                Case 1
                    DateVis = True
                    groupConditionCriteria.Enabled = True
                Case 2
                    ValVis = True
                    groupConditionCriteria.Enabled = True
                Case 3
                    ComVis = True
                    groupConditionCriteria.Enabled = True
            End Select

            ' Value2 is not touched here; its visibility comes from ShowValueBoxes.
            lblCurrentDate.Enabled = DateVis
            lblFuture.Enabled = DateVis
            txtDateTo.Enabled = DateVis
            txtValue1.Enabled = ValVis
            radDateRange.Enabled = True
            radValue.Enabled = True
        Catch ex As Exception
            LogError.Write(ex, "SetRuleConditionOptions")
        End Try


    End Sub
    ''' <summary>
    ''' This function is used By LoadColorRule and the cmbFields,
    ''' this function works with Dates and strings and boolean
    ''' </summary>
    ''' <param name="FieldType">dates and strings and booleans</param>
    ''' <remarks></remarks>
    Private Sub EnableConditions(ByVal FieldType As String)
        ' "BOOLEAN" swaps the operator combo for the boolean picker and disables every value and
        ' date input. Any other string, which callers pass as "STRING", restores them. Callers run
        ' this after SetRuleConditionOptions, so it overrides that enabling.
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

#Region " jsgConditions Events "

    Private Sub jsgConditions_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.LoadingRow
        Try

            ' Only data rows carry a rule; the rule's Enabled flag becomes the row's check box.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_LoadingRow")
        End Try

    End Sub

    Private Sub jsgConditions_UpdatingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles jsgConditions.UpdatingRecord
        Try
            ' Copies the row's check box back into the rule's Enabled flag when the grid commits
            ' the row.
            Dim gr As Janus.Windows.GridEX.GridEXRow = jsgConditions.GetRow
            CType(CType(gr.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition), Janus.Windows.GridEX.GridEXFormatCondition).Enabled = gr.IsChecked

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_UpdatingRecord")
        End Try

    End Sub
    Private Sub jsgConditions_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' The shown rule is saved before the new one is loaded. If validation fails, the
            ' controls keep the previous rule so the user can correct it, even though the grid row
            ' has moved.
            If SaveColorRule(Me._CurrentColorRule) Then
                If Not jsgConditions.GetRow Is Nothing Then
                    LoadColorRule(CType(jsgConditions.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition))
                End If
            End If

            ' The Remove button is enabled only while a row is current.
            If Not jsgConditions.GetRow Is Nothing Then
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_SelectionChanged")
        End Try
    End Sub

    Private Sub jsgConditions_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles jsgConditions.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim myCondition As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                ' If you don't do the following, all the rows in the grid will
                ' have the same color and style that you apply to the color rule
                ' object when the jsgConditions_SelectionChanged it fired.
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(myCondition.FormatStyle)
            End If

        Catch ex As Exception
            LogError.Write(ex, "jsgConditions_FormattingRow")
        End Try
    End Sub

    Private Sub jsgConditions_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles jsgConditions.CellValueChanged
        ' Only the selector column's check box is handled. A rule must already be loaded, since
        ' the change is written to _CurrentColorRule.
        If e.Column.ActAsSelector Then
            _CurrentColorRule.Enabled = jsgConditions.GetRow.IsChecked
            IsDirty = True
        End If
    End Sub
#End Region

#Region " Close / Remove / Save / New Rule "

    ''' <summary>
    ''' Closes without saving; no Handles clause wires it in this class.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        Try
            ' Pending edits are saved first, and a failed save cancels the removal.
            If SaveColorRule(Me._CurrentColorRule) Then
                ' Deletion is allowed only for this one Delete call and turned off again on both
                ' answers.
                jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                If Not jsgConditions.GetRow Is Nothing Then
                    Dim message As String = "Remove the color rule named: '" + jsgConditions.GetRow.DataRow.key + "' ?"
                    If MessageBox.Show(message, "I-Opportunity ", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        jsgConditions.Delete()
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                        ' The flag is cleared before the table is rewritten from AryConditions, so
                        ' pending edits to the removed rule are dropped.
                        IsDirty = False
                        SaveColorRuleTable()
                    Else
                        jsgConditions.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnSave.Click
        ' IsDirty stays True when the save fails, so the Save button remains enabled.
        IsDirty = Not SaveColorRule(Me._CurrentColorRule)
    End Sub
    Private Sub uiBtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnClose.Click
        ' The result is not checked, so the form closes whether or not the save succeeded.
        SaveColorRule(Me._CurrentColorRule)
        Me.Close()
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdd.Click
        Try
            ' The shown rule is saved first; if that fails, no rule is added.
            If SaveColorRule(Me._CurrentColorRule) Then

                ' ** Create new color rule.
                Dim cColor As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(Drawing.Color.Black)

                ' Save it into the AryConditions and reset the controls to show the new rule.
                cColor.Column = m_Grid.RootTable.Columns.Item(1)
                ' Every new rule starts with the name "Untitled" and column 1 of the bound grid.
                cColor.Key = "Untitled"
                AryConditions.Add(cColor)

                ' Refetch makes the grid see the new list entry. Selecting the last record then
                ' fires SelectionChanged, which loads the new rule; for example, going from three
                ' rules to four selects row 3.
                jsgConditions.Refetch()
                jsgConditions.Row = jsgConditions.RecordCount - 1
                jsgConditions.Focus()
                txtName.Focus()
                ' Marks the new rule dirty, so it is written on the next save even if it is not
                ' edited.
                IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub
#End Region

#Region "Combos and Other Conditions Controls"

    Private Sub cmbCondition_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A cleared selection skips the value boxes but still marks the rule dirty.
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
                ' Width 84 is half of 168, so the two value boxes together take the space of one.
                txtValue1.Width = 84
                twoValues = True
            Case Else
                TxtValue2.Visible = False
                txtValue1.Width = 168
                twoValues = False
        End Select
    End Sub

    ''' <summary>
    ''' Switches the condition controls to the chosen column's type. Clearing the field also clears
    ''' the operator, and either way the rule is marked dirty.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not cmbFields.SelectedItem Is Nothing Then
                If CType(cmbFields.SelectedValue, Janus.Windows.GridEX.GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If
            Else
                cmbCondition.SelectedItem = Nothing
            End If
            uiBtnSave.Enabled = True
            Me._isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Wired with Handles, so it also runs when LoadColorRule sets the boolean picker.
    ''' </summary>
    Private Sub cmbConditionBoolean_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbConditionBoolean.SelectedIndexChanged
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

    ''' <summary>
    ''' Same effect as setting IsDirty to True.
    ''' </summary>
    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            uiBtnSave.Enabled = True
            Me._isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbAppearence_SelectedIndexChanged")
        End Try
    End Sub

#End Region

#Region " Color / Font Stuff "
    '------------------Color/Font -------------------------------'
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any edit of the name marks the shown rule dirty.
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "txtName_TextChanged")
        End Try
    End Sub

    Private Sub TextColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The dialog starts at white when the rule has no text colour.
            If _CurrentColorRule.FormatStyle.ForeColor.IsEmpty Then
                cldStyle.Color = Drawing.Color.White
            Else
                cldStyle.Color = _CurrentColorRule.FormatStyle.ForeColor
            End If
            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The colour goes straight into the shared rule object and reaches the file on the
                ' next table write; IsDirty is set even when the dialog is cancelled.
                _CurrentColorRule.FormatStyle.ForeColor = cldStyle.Color
                lblRowsFont.ForeColor = cldStyle.Color
                SetColorToLabel(lblTextColor, _CurrentColorRule.FormatStyle.ForeColor)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "TextColorClick")
        End Try
    End Sub

    Private Sub BackColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The single background colour feeds both the top and lower swatches.
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColor
            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColor = cldStyle.Color
                SetColorToLabel(lblBkgColor1, _CurrentColorRule.FormatStyle.BackColor)
                SetColorToLabel(lblBkgColorTop, _CurrentColorRule.FormatStyle.BackColor)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "BackColorClick")
        End Try
    End Sub

    Private Sub BackColor2Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Second gradient colour, shown only in its own swatch.
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColorGradient
            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColorGradient = cldStyle.Color
                SetColorToLabel(lblBkgColor2, _CurrentColorRule.FormatStyle.BackColorGradient)
            End If
            IsDirty = True

        Catch ex As Exception
            LogError.Write(ex, "BackColor2Click")
        End Try
    End Sub

    Private Sub btnRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The dialog starts from the label's font, which LoadColorRule built with the rule's
            ' styles.
            FontDialog1.Font = lblRowsFont.Font
            FontDialog1.ShowColor = False
            If FontDialog1.ShowDialog = DialogResult.OK Then
                'When you click OK, Get the selected font
                lblRowsFont.Font = FontDialog1.Font
                lblRowsFont.Font = FontDialog1.Font
                lblRowsFont.Text = FontDialog1.Font.Size.ToString & " pt. " & FontDialog1.Font.Name
                _CurrentColorRule.FormatStyle.Font = FontDialog1.Font
                ' The stored Font keeps only the name and size; bold, italic, strikeout and
                ' underline live in the TriState flags below, which SaveColorRuleTable writes and
                ' LoadColorRule reads.
                _CurrentColorRule.FormatStyle.Font = New Font(FontDialog1.Font.Name, FontDialog1.Font.Size)
                _CurrentColorRule.FormatStyle.FontSize = FontDialog1.Font.Size
                _CurrentColorRule.FormatStyle.FontBold = CType(IIf(FontDialog1.Font.Bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontItalic = CType(IIf(FontDialog1.Font.Italic, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontStrikeout = CType(IIf(FontDialog1.Font.Strikeout, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontUnderline = CType(IIf(FontDialog1.Font.Underline, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)

                ' Only an accepted dialog marks the rule dirty.
                IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnRowsFont_Click")
        End Try

    End Sub
    '----------------------------------------------------'
#End Region

#Region "Select Column"

    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFieldsSelect_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Checked means all columns, so the column picker is enabled only when the box is
            ' unchecked.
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

#End Region

#Region " Condition"

    Private Sub radDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Enables the date box in place of Value1 and marks the rule dirty.
        SetRuleConditionOptions(1)
        IsDirty = True
    End Sub

    Private Sub radValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Enables the value box in place of the date box and marks the rule dirty.
        SetRuleConditionOptions(2)
        IsDirty = True
    End Sub
    Private Sub txtDateTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any edit to the date or value boxes marks the rule dirty; those values are parsed only
        ' when saving.
        IsDirty = True
    End Sub
    Private Sub txtValue1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    Private Sub TxtValue2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    Private Sub lblRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clicking the font preview only marks the rule dirty; the font itself changes through
        ' btnRowsFont.
        IsDirty = True

    End Sub

#End Region
#End Region
    Private Sub chkApplyToTaskList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyToTaskList.CheckedChanged
        ' Wired with Handles, so it stays attached while rules load; its checked state is read
        ' when the table is saved.
        IsDirty = True
    End Sub
End Class
