' Manages two parts of the designer form: saved grid layouts (column sets) and the color rules
' that format grid rows. LoadGridExLayout builds a ".layout" path from the selected column set,
' loads it into GridEx, records the choice in Preferences under a key picked from the view and tab
' mode, and then refreshes the dependent lists and buttons. InitilizeColor binds aryColorRules to
' GridEX_Conditions and restores the saved row and scroll position from CurrentRow and FirstRow.
' LoadColorRule copies one rule into the editor controls, and SaveColorRule writes those controls
' back into the rule only while IsDirty is True. The two share _CurrentColorRule and the twoValues
' flag.
Imports Act.Framework
Imports Act.Framework.Client
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX

Partial Public Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Declarations"

#End Region

#Region "Color - Layout"

    ''' <summary>
    ''' The file path is the preference folder, a backslash, the selected column set's value and
    ''' ".layout". For example, a set whose value is "Default" reads FolderName\Default.layout. If
    ''' nothing is selected, reading SelectedItem.value throws and the outer Catch logs it.
    ''' </summary>
    Private Sub LoadGridExLayout()
        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim FolderName As String = String.Empty

            ' Shared preferences use one common folder; otherwise the folder is local to this
            ' form's EntityName.
            If Preferences.SharedPreferences Then
                FolderName = PreferencesEntity.PreferenceFolderShared
            Else
                FolderName = Preferences.PreferenceFolderLocal(EntityName)
            End If

            Dim myConfigFile As String = FolderName & "\" & lstColumnSets.SelectedItem.value.ToString() & ".layout"

            ' A missing file only shows a warning. The method still stores the selection in
            ' Preferences and runs the refresh steps below.
            If IO.File.Exists(myConfigFile) Then
                Dim LoadColor As Boolean = False

                ' Color settings are loaded only when the host's current view is one of these four
                ' list or opportunity views. In any other view the layout loads without them.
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
                MessageBox.Show("File is missing:" & vbCrLf & vbCrLf & myConfigFile, "Impact", MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)

            End If

            ' Picks the preference key that records the chosen set. In Page mode it depends on the
            ' tab: ContactsView is stored under "ContactView", and any unlisted tab falls back to
            ' "GroupsView". Component has its own key, while List, TimelineList and any other mode
            ' all share "ListView".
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

            ' These steps run after the load attempt and the preference write, whether or not the
            ' layout file existed.
            UpdateTableSelection()

            PopulateListsSQL()

            ' Delete is disabled only when exactly one column set remains. Any other count,
            ' including zero, enables it.
            If lstColumnSets.Items.Count = 1 Then
                uiBtnDeleteColumnSet.Enabled = False
            Else
                uiBtnDeleteColumnSet.Enabled = True
            End If

            ReadGridProperties()

        Catch ex As Exception
            ' Failures here are logged under the lstColumnSets_SelectedIndexChanged tag, so look
            ' for that name in the log.
            LogError.Write(ex, "lstColumnSets_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The combos are filled before the grid is bound. AddHandler is never reversed here, so each
    ''' call adds another SelectionChanged subscription.
    ''' </summary>
    Private Sub InitilizeColor()

        Try

            ColorPopulateCombos()

            GridEX_Conditions.SetDataBinding(aryColorRules, "")
            GridEX_Conditions.Row = -3

            ' The handler is attached after the binding and the initial Row assignment, so those
            ' steps do not reach jsgConditions_SelectionChanged. The restored row below is set
            ' while the handler is already attached.
            AddHandler GridEX_Conditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged

            ' Any error while restoring the position is swallowed, so the conditions grid simply
            ' keeps its default position.
            Try
                ' -1 means no saved row. A row at or past RowCount is not restored.
                If Not CurrentRow = -1 Then
                    If GridEX_Conditions.RowCount > CurrentRow Then
                        GridEX_Conditions.Row = CurrentRow
                    End If
                End If

                ' A FirstRow of 0 leaves the scroll position untouched. A value such as 5 scrolls
                ' the grid so that row 5 is the first one visible.
                If Not FirstRow = 0 Then
                    GridEX_Conditions.FirstRow = FirstRow
                End If

            Catch
            End Try

        Catch ex As Exception
            LogError.Write(ex, "InitilizeColor")
        End Try
    End Sub

    ''' <summary>
    ''' Save is enabled only while edits are pending, so setting this property is the single way the
    ''' Save button state changes here. SaveColorRule writes nothing unless it is True.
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
    ''' Row index that InitilizeColor restores in the conditions grid.
    ''' </summary>
    Public Property CurrentRow() As Integer
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal Value As Integer)
            m_CurrentRow = Value
        End Set
    End Property

    ''' <summary>
    ''' First visible row that InitilizeColor restores; 0 means leave the scroll position as it is.
    ''' </summary>
    Public Property FirstRow() As Integer
        Get
            Return m_FirstRow
        End Get
        Set(ByVal Value As Integer)
            m_FirstRow = Value
        End Set
    End Property

    ''' <summary>
    ''' The controls are filled between ColorRemovehandlers and ColorAddhandlers. The re-add also
    ''' runs when cColorRule is Nothing, but an exception jumps to the Catch and skips it.
    ''' </summary>
    Private Sub LoadColorRule(ByVal cColorRule As GridExFunctions.myGridEXFormatCondition)
        Try

            ColorRemovehandlers()

            pnlColorandFont.Enabled = True
            pnlColorCondition.Enabled = True
            pnlColorRuleName.Enabled = True

            ' With no rule, the panels are enabled but every control keeps its previous value, and
            ' _CurrentColorRule is left unchanged.
            If cColorRule Is Nothing = False Then

                txtNameColor.Text = cColorRule.Key

                If cColorRule.Column Is Nothing Then
                    cmbFieldsColor.SelectedIndex = -1
                Else
                    ' Items are matched by reference, so only the same GridEXColumn instance
                    ' selects an entry. The loop does not stop at a match, so the last matching
                    ' item wins. If nothing matches, the fallback near the end selects the first
                    ' item.
                    For Each objCombo As ObjectNamed In cmbFieldsColor.Items
                        If objCombo.Value Is cColorRule.Column Then
                            cmbFieldsColor.SelectedItem = [objCombo]
                        End If
                    Next
                End If

                ' A rule with no TargetColumn is shown as "all columns": the checkbox is ticked
                ' and the column picker is disabled. SaveColorRule reads the checkbox the same
                ' way.
                If cColorRule.TargetColumn Is Nothing Then
                    cmbFieldsSelectColor.SelectedIndex = -1
                    chkColumnsAllColor.CheckState = CheckState.Checked
                    cmbFieldsSelectColor.Enabled = False
                Else
                    cmbFieldsSelectColor.SelectedValue = cColorRule.TargetColumn
                    chkColumnsAllColor.CheckState = CheckState.Unchecked
                    cmbFieldsSelectColor.Enabled = True
                End If

                cmbCondition.SelectedItem = cColorRule.ConditionOperator

                Dim indexGradient As Object
                Dim Item As String
                For Each indexGradient In cmbItemBkgStyleColor.Items
                    Item = ""
                Next

                cmbItemBkgStyleColor.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode

                cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance

                txtValue1Color.Text = CStr(cColorRule.Value1)
                TxtValue2Color.Text = CStr(cColorRule.Value2)

                ' Between and NotBetween need two values, so the second box is shown and the first
                ' is narrowed from 208 to 84. SaveColorRule reads twoValues to decide whether to
                ' convert Value2.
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

                ' The label shows only one style, the first of Bold, Italic, Strikeout and
                ' Underline that is True. A rule that is both bold and italic previews as bold
                ' only.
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

                ' For example, a 9 pt font named X is shown as "9 pt. X".
                lblRowsFontColor.Text = cColorRule.FormatStyle.Font.Size.ToString() & " pt. " &
                                        cColorRule.FormatStyle.Font.Name

                ' Conditions
                Select Case cColorRule.FilterType
                    ' A DATE rule clears both value boxes and shows its day count in
                    ' txtDateToColor. The other branches clear that box instead.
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
                        TxtValue2Color.Text = CStr(cColorRule.Value1)
                    Case Else
                        SetRuleConditionOptions(2)
                        radValue.Checked = True
                        txtDateToColor.Text = ""
                        txtValue1Color.Text = CStr(cColorRule.Value1)
                        TxtValue2Color.Text = CStr(cColorRule.Value2)
                End Select

                ' This check upper-cases FilterType, whereas the Select above compares the text
                ' exactly.
                If cColorRule.FilterType.ToUpper() = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If

                ' set to read
                _CurrentColorRule = cColorRule

                ' Falls back to the first field whenever no field was selected above, either
                ' because the rule has no Column or because its instance was not found among the
                ' items.
                If cmbFieldsColor.SelectedIndex < 0 Then cmbFieldsColor.SelectedIndex = 0

            End If

            ColorAddhandlers()

        Catch ex As Exception
            LogError.Write(ex, "LoadColorRule")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the rule is saved, when cColor is Nothing, or when nothing is dirty.
    ''' Returns False when a value fails to convert, after focusing the bad box. If an exception
    ''' occurs, the error is logged and shown, and the function ends with its default False.
    ''' </summary>
    Private Function SaveColorRule(ByVal cColor As GridExFunctions.myGridEXFormatCondition) As Boolean
        Try
            If cColor Is Nothing = False Then
                If IsDirty Then
                    ' conditions
                    cColor.Key = txtNameColor.Text
                    cColor.Column = CType(cmbFieldsColor.SelectedValue, GridEXColumn)

                    ' For a Boolean field the value boxes are ignored. The combo text goes into
                    ' both Value1 and Value2 and is mapped to an operator: "Is TRUE" becomes Equal
                    ' and "IsNot FALSE" becomes NotEqual. Any other text leaves the operator
                    ' unchanged. FilterDateTo is not updated on this path.
                    If CType(cmbFieldsColor.SelectedValue, GridEXColumn).Type.Name.ToUpper() = "BOOLEAN" Then
                        cColor.FilterType = "BOOLEAN"
                        cColor.Value1 = cmbConditionBooleanColor.Text
                        cColor.Value2 = cmbConditionBooleanColor.Text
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
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.IsNull
                            Case "IsNot NULL"
                                cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.NotIsNull
                        End Select
                    Else
                        ' Each value is converted to the field's own type with Convert.ChangeType.
                        ' For example, "42" on an Int32 column becomes 42, while "abc" fails and
                        ' returns False. Key and Column have already been written into cColor at
                        ' that point.
                        If radValue.Checked Then
                            Try
                                Dim selOperator As Janus.Windows.GridEX.ConditionOperator =
                                    CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator)
                                If txtValue1Color.Text.Trim = String.Empty AndAlso
                                   (selOperator = Janus.Windows.GridEX.ConditionOperator.IsNull OrElse
                                    selOperator = Janus.Windows.GridEX.ConditionOperator.IsEmpty) Then
                                    ' IsNull and IsEmpty take no value, so an empty box is kept as
                                    ' an empty string.
                                    cColor.Value1 = String.Empty
                                Else
                                    Dim tmpObj As Object = Convert.ChangeType(txtValue1Color.Text.Trim, cColor.Column.Type)
                                    cColor.Value1 = tmpObj
                                End If
                            Catch
                                MessageBox.Show("Value 1 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK,
                                                MessageBoxIcon.Information)
                                txtValue1Color.Focus()
                                txtValue1Color.SelectionStart = txtValue1Color.Text.Length
                                txtValue1Color.ScrollToCaret()
                                Return False
                            End Try

                            ' twoValues is the flag last set for Between or NotBetween, for
                            ' example by LoadColorRule. Without it, Value2 is cleared to Nothing.
                            If twoValues Then
                                Try
                                    Dim tmpObj As Object = Convert.ChangeType(TxtValue2Color.Text.Trim, cColor.Column.Type)
                                    cColor.Value2 = tmpObj
                                Catch
                                    MessageBox.Show("Value 2 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK,
                                                    MessageBoxIcon.Information)
                                    TxtValue2Color.SelectionStart = 0
                                    TxtValue2Color.ScrollToCaret()
                                    Return False
                                End Try
                            Else
                                cColor.Value2 = Nothing
                            End If
                        End If

                        ' The operator is always taken from the combo. When the date-range option
                        ' is checked, Value1 and Value2 keep their earlier contents.
                        cColor.ConditionOperator = CType(cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator)

                        If radDateRangeColor.Checked Then
                            cColor.FilterType = "DATE"
                        ElseIf radValue.Checked Then
                            cColor.FilterType = "VALUE"
                        End If

                        ' Val reads the leading number, so "30 days" gives 30 and an empty box
                        ' gives 0. CInt then rounds, so "12.7" becomes 13.
                        cColor.FilterDateTo = CInt(Val(txtDateToColor.Text))
                    End If

                    ' An unchecked "all" box targets the chosen column; a checked one stores
                    ' Nothing, which LoadColorRule shows as all columns.
                    If chkColumnsAllColor.CheckState = CheckState.Unchecked Then
                        cColor.TargetColumn = CType(cmbFieldsSelectColor.SelectedValue, GridEXColumn)
                    Else
                        cColor.TargetColumn = Nothing
                    End If

                    ' formating
                    cColor.FormatStyle.BackgroundGradientMode =
                        CType(cmbItemBkgStyleColor.SelectedItem, Janus.Windows.GridEX.BackgroundGradientMode)
                    cColor.FormatStyle.Appearance = CType(cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)

                    ' Contains with a blank Value1 is turned into IsEmpty. For example, a value of
                    ' spaces saves as an IsEmpty rule.
                    If cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains And
                       cColor.Value1.ToString().Trim() = String.Empty Then
                        cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.IsEmpty
                    End If

                    If cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains And
                       cColor.Value1.ToString().Trim() = String.Empty Then

                        MessageBox.Show(
                            "Value field cannot be left empty when using 'Contains'. Please enter a value in this field or select 'IsNull' as the comparison.",
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        txtValue1Color.Focus()
                        txtValue1Color.BackColor = SystemColors.Info
                    Else
                        ' Saving clears IsDirty, which also disables Save, and a failed write sets
                        ' it again. The conditions grid is refreshed to show the changed rule.
                        IsDirty = False
                        ColorSaveColorRuleTable()
                        GridEX_Conditions.Refresh()
                    End If

                End If
            End If

            Return True

        Catch ex As Exception
            LogError.Write(ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved." & vbCrLf & vbCrLf & ex.Message, "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

#End Region

End Class
