' Lets a designer form pick and apply a saved grid column layout, and edit the conditional color
' rules shown in a separate conditions grid. LoadGridExLayout reads the layout file named by the
' selected column set and records that name as the current layout for the active view mode. It
' then refreshes the table selection, the lists and the grid properties. LoadColorRule copies one
' rule into the editor controls and remembers it as the current rule, and SaveColorRule writes the
' edited controls back into a rule. The twoValues flag and IsDirty link the two: loading sets
' twoValues, and saving reads it.
Imports System.IO
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraEditors


Partial Public Class frmDesignerMobile
    Inherits FormGallanex

#Region " Private/Protected Declarations "

#End Region

#Region " Screen Objects "


#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Builds the layout path from the preference folder and the selected column set, loads it into
    ''' the grid, and saves the choice as the current layout for the view. Any exception is logged
    ''' and swallowed, so the form stays open with whatever state was reached.
    ''' </summary>
    Private Sub LoadGridExLayout()

        Try

            Cursor.Current = Cursors.WaitCursor

            Dim strPreferenceFolder As String = String.Empty

            ' Shared preferences use one common folder, while local preferences use a folder per
            ' entity, so the same set name can point to different files.
            If Preferences.SharedPreferences Then
                strPreferenceFolder = PreferencesEntity.PreferenceFolderShared
            Else
                strPreferenceFolder = Preferences.PreferenceFolderLocal(EntityName)
            End If

            ' For example, a selected value of "Sales" gives "<folder>\Sales.layout". The value's
            ' ToString is used as the file's base name as it stands.
            Dim fileName As String = strPreferenceFolder & "\" & lstColumnSets.SelectedItem.value.ToString & ".layout"


            If File.Exists(fileName) Then

                ' Only the four contact, company, group and opportunity view names ask the loader
                ' to include the current activity, and every other view passes False.
                Dim includeCurrentActivity As Boolean = False
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactListView"
                        includeCurrentActivity = True
                    Case "Act.UI.ICompanyListView"
                        includeCurrentActivity = True
                    Case "Act.UI.IGroupListView"
                        includeCurrentActivity = True
                    Case "Act.UI.IOpportunityView"
                        includeCurrentActivity = True
                    Case Else
                        includeCurrentActivity = False
                End Select


                GridExLoadLayouts(fileName, String.Empty, GridEx, HostFramework, Nothing, HostTableName, EntityManager, VirtualMode, includeCurrentActivity)

            Else
                ' A missing file only raises a warning. The selection is still recorded as current
                ' below, and the lists are still refreshed.
                MessageBox.Show("File is missing:" & vbCrLf & vbCrLf & fileName, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If


            ' The preference key depends on the view mode and, for contacts and companies, on the
            ' current tab. A tab not listed falls back to the "GroupsView" key.
            Select Case EntityViewMode

                Case GallanexEnumorators.EntityViewMode.Contacts_and_Companies
                    Select Case EntityTabMode
                        Case EntityTabMode.CurrentCompany
                            Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = lstColumnSets.SelectedItem.value
                        Case EntityTabMode.CurrentContact
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = lstColumnSets.SelectedItem.value
                        Case EntityTabMode.CurrentGroup
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = lstColumnSets.SelectedItem.value
                        Case EntityTabMode.CurrentOpportunity
                            Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = lstColumnSets.SelectedItem.value
                        Case Else
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = lstColumnSets.SelectedItem.value
                    End Select

                Case GallanexEnumorators.EntityViewMode.ComponentView
                    Preferences.CurrentGridExLayoutFileName(EntityName, "Component") = lstColumnSets.SelectedItem.value

                Case GallanexEnumorators.EntityViewMode.ListView
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = lstColumnSets.SelectedItem.value
                Case GallanexEnumorators.EntityViewMode.Reports
                    ' Reports mode is keyed by the name of the ListView member of EntityViewMode
                    ' instead of a literal string.
                    Preferences.CurrentGridExLayoutFileName(EntityName, EntityViewMode.ListView.ToString) = lstColumnSets.SelectedItem.value
                Case Else
                    Preferences.CurrentGridExLayoutFileName(EntityName, EntityViewMode.ListView.ToString) = lstColumnSets.SelectedItem.value
            End Select

            UpdateTableSelection()

            PopulateListsSQL()

            ' With only one column set left, Delete is disabled so the last set can't be removed.
            If lstColumnSets.Items.Count = 1 Then
                uiBtnDeleteColumnSet.Enabled = False
            Else
                uiBtnDeleteColumnSet.Enabled = True
            End If


            ReadGridProperties()

        Catch ex As Exception
            LogError.Write(ex, "lstColumnSets_SelectedIndexChanged")
        End Try

    End Sub


    ''' <summary>
    ''' Fills the color combos, binds the conditions grid to the rule list, and hooks selection
    ''' changes. It then tries to put the grid back at the remembered row and scroll position.
    ''' </summary>
    Private Sub InitilizeColor()

        Try

            ColorPopulateCombos()

            Me.GridEX_Conditions.SetDataBinding(aryColorRules, "")
            Me.GridEX_Conditions.Row = -3

            ' AddHandler adds another subscription each time it runs, so every call to this method
            ' attaches one more handler.
            AddHandler GridEX_Conditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged


            ' Failures while restoring the position are ignored on purpose, so a stale row index
            ' never stops the color page from opening.
            Try

                ' A CurrentRow of -1 means no row is remembered. A row is restored only when it is
                ' below RowCount, so an index past the end of a shorter list is skipped.
                If CurrentRow <> -1 Then
                    If GridEX_Conditions.RowCount > CurrentRow Then
                        GridEX_Conditions.Row = CurrentRow
                    End If
                End If

                ' FirstRow is an Integer, so comparing it with Nothing tests against 0. A first
                ' visible row of 0 is therefore never set, and that is already the grid's starting
                ' position.
                If Not FirstRow = Nothing Then
                    GridEX_Conditions.FirstRow = FirstRow
                End If

            Catch ex As Exception
                'Do nothing.
            End Try


        Catch ex As Exception
            LogError.Write(ex, "InitilizeColor")
        End Try

    End Sub

    ''' <summary>
    ''' Setting the flag also enables or disables the Save button, so Save is available only while
    ''' there are unsaved edits.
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

    ''' <summary>
    ''' Handlers are removed first so that filling the controls doesn't fire change events that
    ''' would mark the form dirty or overwrite the rule. They are added back only at the end, after
    ''' _CurrentColorRule is set. If an exception occurs partway through, it is logged and the
    ''' handlers stay removed.
    ''' </summary>
    Private Sub LoadColorRule(ByVal cColorRule As myGridEXFormatCondition)

        Try

            ColorRemovehandlers()

            Me.txtNameColor.Text = cColorRule.Key
            If cColorRule.Column Is Nothing Then
                Me.cmbFieldsColor.SelectedIndex = -1
            Else
                Dim lObj As Object
                ' The column is matched by reference against the Value of each ObjectNamed entry.
                ' If no entry holds that exact column object, the previous selection stays.
                For Each lObj In Me.cmbFieldsColor.Items
                    If CType(lObj, ObjectNamed).Value Is cColorRule.Column Then
                        Me.cmbFieldsColor.SelectedItem = lObj
                    End If
                Next
            End If
            ' A rule with no target column colors the whole row, so "all columns" is checked and
            ' the target picker is disabled.
            If cColorRule.TargetColumn Is Nothing Then
                Me.cmbFieldsSelectColor.SelectedIndex = -1
                Me.chkColumnsAllColor.CheckState = CheckState.Checked
                cmbFieldsSelectColor.Enabled = False
            Else
                Me.cmbFieldsSelectColor.SelectedValue = cColorRule.TargetColumn
                Me.chkColumnsAllColor.CheckState = CheckState.Unchecked
                cmbFieldsSelectColor.Enabled = True
            End If

            Me.cmbCondition.SelectedItem = cColorRule.ConditionOperator

            Me.cmbItemBkgStyleColor.SelectedItem = cColorRule.FormatStyle.BackgroundGradientMode
            Me.cmbAppearence.SelectedItem = cColorRule.FormatStyle.Appearance

            Me.txtValue1Color.Text = cColorRule.Value1
            Me.TxtValue2Color.Text = cColorRule.Value2

            ' Operators 6 and 7 need two values. They show the second box, narrow the first box to
            ' 84 so both fit, and set twoValues, which SaveColorRule later reads to decide whether
            ' to convert Value 2.
            Select Case cColorRule.ConditionOperator
                Case 7, 6
                    ' between
                    Me.TxtValue2Color.Visible = True
                    Me.txtValue1Color.Width = 84
                    twoValues = True
                Case Else
                    Me.TxtValue2Color.Visible = False
                    Me.txtValue1Color.Width = 208
                    twoValues = False
            End Select

            SetColorToLabel(Me.lblTextColorColor, cColorRule.FormatStyle.ForeColor)
            SetColorToLabel(Me.lblBkgColor1Color, cColorRule.FormatStyle.BackColor)
            SetColorToLabel(Me.lblBkgColor2Color, cColorRule.FormatStyle.BackColorGradient)


            ' Only one style is shown, checked in the order bold, italic, strikeout, underline.
            ' For example, a rule that is both bold and italic previews as bold only.
            If cColorRule.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Then
                lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, FontStyle.Bold)
            ElseIf cColorRule.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Then
                lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, FontStyle.Italic)
            ElseIf cColorRule.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Then
                lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, FontStyle.Strikeout)
            ElseIf cColorRule.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Then
                lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, FontStyle.Underline)
            Else
                lblRowsFontColor.Font = New Font(cColorRule.FormatStyle.Font.Name, cColorRule.FormatStyle.Font.Size, FontStyle.Regular)
            End If

            lblRowsFontColor.Text = cColorRule.FormatStyle.Font.Size.ToString & " pt. " & _
                                                cColorRule.FormatStyle.Font.Name

            Dim ttt As String = cColorRule.FilterType

            ' The filter type picks the editor mode. DATE uses the date-range option and clears
            ' the value boxes, BOOLEAN fills both boxes from Value1, and any other type uses the
            ' value option with both values.
            Select Case ttt
                Case "DATE"
                    SetRuleConditionOptions(1)
                    Me.radDateRangeColor.Checked = True
                    Me.txtDateToColor.Text = cColorRule.FilterDateTo
                    Me.txtValue1Color.Text = ""
                    Me.TxtValue2Color.Text = ""
                Case "BOOLEAN"
                    SetRuleConditionOptions(2)
                    EnableConditions("BOOLEAN")
                    Me.txtDateToColor.Text = ""
                    Me.txtValue1Color.Text = cColorRule.Value1
                    Me.TxtValue2Color.Text = cColorRule.Value1
                Case Else
                    SetRuleConditionOptions(2)
                    Me.radValue.Checked = True
                    Me.txtDateToColor.Text = ""
                    Me.txtValue1Color.Text = cColorRule.Value1
                    Me.TxtValue2Color.Text = cColorRule.Value2
            End Select

            ' This runs after the Select, so for every type except BOOLEAN the condition controls
            ' end up in the STRING setup.
            If cColorRule.FilterType.ToUpper = "BOOLEAN" Then
                EnableConditions("BOOLEAN")
            Else
                EnableConditions("STRING")
            End If

            _CurrentColorRule = cColorRule
            ColorAddhandlers()
        Catch ex As Exception
            LogError.Write(ex, "LoadColorRule")
        End Try

    End Sub

    ''' <summary>
    ''' Returns False when a typed value fails to convert or the rule cannot be saved. A null rule or a form that is not
    ''' dirty returns True without saving anything.
    ''' </summary>
    Private Function SaveColorRule(ByVal cColor As myGridEXFormatCondition) As Boolean

        Try

            If Not cColor Is Nothing Then

                If IsDirty Then


                    cColor.Key = Me.txtNameColor.Text
                    ' If no field is selected, the cast gives Nothing and reading its Type below
                    ' throws. The outer Catch then reports the failure and returns False.
                    cColor.Column = CType(Me.cmbFieldsColor.SelectedValue, Janus.Windows.GridEX.GridEXColumn)

                    If CType(Me.cmbFieldsColor.SelectedValue, Janus.Windows.GridEX.GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                        cColor.FilterType = "BOOLEAN"
                        cColor.Value1 = Me.cmbConditionBooleanColor.Text
                        cColor.Value2 = Me.cmbConditionBooleanColor.Text

                        ' The boolean combo's text picks the operator, and the text itself is kept
                        ' as the value. Text not listed here leaves the operator as it was.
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

                        ' Values are converted only when the value option is chosen. In date-range
                        ' mode, Value1 and Value2 keep whatever they held before.
                        If radValue.Checked Then

                            Try
                                ' Converts the trimmed text to the column's own type. For example,
                                ' "42" on an Int32 column becomes 42, while "abc" throws and the
                                ' save stops here.
                                ' IsNull and IsEmpty take no value, so an empty box is kept as an
                                ' empty string.
                                If Me.txtValue1Color.Text.Trim = String.Empty AndAlso (CType(Me.cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator) = Janus.Windows.GridEX.ConditionOperator.IsNull OrElse CType(Me.cmbCondition.SelectedItem, Janus.Windows.GridEX.ConditionOperator) = Janus.Windows.GridEX.ConditionOperator.IsEmpty) Then
                                    cColor.Value1 = String.Empty
                                Else
                                    Dim val1 As Object = Convert.ChangeType(Me.txtValue1Color.Text.Trim, cColor.Column.Type)
                                    cColor.Value1 = val1
                                End If
                            Catch
                                MessageBox.Show("Value 1 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.txtValue1Color.Focus()
                                Me.txtValue1Color.SelectionStart = Me.txtValue1Color.Text.Length
                                Me.txtValue1Color.ScrollToCaret()
                                Return False
                            End Try

                            ' Value 2 is converted only for two-value operators. Otherwise it is
                            ' cleared, so an old second value can't remain on a one-value rule.
                            If twoValues Then
                                Try
                                    Dim val2 As Object = Convert.ChangeType(Me.TxtValue2Color.Text.Trim, cColor.Column.Type)
                                    cColor.Value2 = val2
                                Catch
                                    MessageBox.Show("Value 2 is not valid.", "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Me.TxtValue2Color.SelectionStart = 0
                                    Me.TxtValue2Color.ScrollToCaret()
                                    Return False
                                End Try
                            Else
                                cColor.Value2 = Nothing
                            End If
                        End If

                        cColor.ConditionOperator = Me.cmbCondition.SelectedItem

                        If Me.radDateRangeColor.Checked Then
                            cColor.FilterType = "DATE"
                        ElseIf Me.radValue.Checked Then
                            cColor.FilterType = "VALUE"
                        End If
                        ' Val reads only the leading number, so "12abc" becomes 12 and an empty
                        ' box becomes 0 instead of throwing.
                        Dim secondaryValue As Double = Val(Me.txtDateToColor.Text)
                        cColor.FilterDateTo = secondaryValue
                    End If

                    ' Unchecked "all columns" means the rule colors only the selected target
                    ' column. Checked stores Nothing, which LoadColorRule reads as the whole row.
                    If Me.chkColumnsAllColor.CheckState = CheckState.Unchecked Then
                        cColor.TargetColumn = CType(Me.cmbFieldsSelectColor.SelectedValue, Janus.Windows.GridEX.GridEXColumn)
                    Else
                        cColor.TargetColumn = Nothing
                    End If

                    cColor.FormatStyle.BackgroundGradientMode = CType(Me.cmbItemBkgStyleColor.SelectedItem, Janus.Windows.GridEX.BackgroundGradientMode)

                    cColor.FormatStyle.Appearance = CType(Me.cmbAppearence.SelectedItem, Janus.Windows.GridEX.Appearance)

                    ' A Contains rule with no text is turned into IsEmpty, so an empty search
                    ' value matches empty cells.
                    If cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim = String.Empty) Then
                        cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.IsEmpty
                    End If

                    If cColor.ConditionOperator = Janus.Windows.GridEX.ConditionOperator.Contains AndAlso (cColor.Value1 Is Nothing OrElse cColor.Value1.ToString.Trim = String.Empty) Then
                        MessageBox.Show("Value field cannot be left empty when using 'Contains'. Please enter a value in this field or select 'IsNull' as the comparison.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue1Color.Focus()
                        txtValue1Color.BackColor = SystemColors.Info
                    Else

                        ' Clearing the flag also disables Save; a failed write sets it again. The
                        ' grid is refreshed so it shows the saved rule.
                        IsDirty = False
                        ColorSaveColorRuleTable()

                        Me.GridEX_Conditions.Refresh()

                    End If

                End If

            End If

            Return True

        Catch ex As Exception
            LogError.Write(ex, "SaveColorRule")
            MessageBox.Show("The rule could not be saved." & vbCrLf & vbCrLf & ex.Message, "Gallanex.UI.Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function


#End Region


End Class
