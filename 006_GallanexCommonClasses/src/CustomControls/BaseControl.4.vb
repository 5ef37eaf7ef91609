' Shows a bound field's value as text and sets the control's look. Reads and writes go through
' whichever inner editor matches ActFieldDataType and the isMultiSelect, hasPickList and MultiLine
' flags: a text edit, date edit, lookup, hyperlink, checked combo or multi-line text box. The
' TextValue getter picks the editor to read from. Its setter hands the value to RefreshText, which
' first handles special cases (contact company name, file and folder pickers, timer), then
' dispatches on the data-type code, and last may generate incremental text. Appearance setters
' store a backing field, push the value to every child editor and call Invalidate so the next
' paint shows it. When the checked combo's popup opens, an Edit button is placed in its footer;
' clicking it opens the cascading panel's file or a pick-list editor, and reloads the pick list on
' OK.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.ActivityBiz
Imports Gallanex.Common.Classes.BringUpBiz
Imports Gallanex.Common.Classes.Encryption
Imports Gallanex.Common.Components
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Microsoft.VisualBasic.PowerPacks
Imports ACTImportExport = ACTImportExport.Common
Imports ACTFramework = Act.Framework
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.Utils


Namespace CustomControls


    Partial Class BaseControl
        Inherits UserControl
        Implements Act.Shared.ComponentModel.IHostControlBoundComponent

        ''' <summary>
        ''' Hidden from the property grid. The getter returns the displayed text of the editor
        ''' chosen by ActFieldDataType. Codes with no case, and codes 14 and 102, reach the final
        ''' Return Nothing. The setter goes through RefreshText.
        ''' </summary>
        <Browsable(False)>
        Public Property TextValue As String
            Get
                Select Case ActFieldDataType
                    Case 13
                        Return DateEdit1.Text.ToString
                    Case 15
                        Return TextEdit1.Text.ToString
                    Case 1
                        ' For code 1 the checks run in priority order and the first flag that
                        ' holds decides: multi-select, then pick list, then multi-line, then the
                        ' descriptor-based choice. A multi-select value has its commas turned into
                        ' semicolons, e.g. "A,B" becomes "A;B", the same form RefreshText writes
                        ' into the combo.
                        If isMultiSelect Then
                            Return CheckedComboBoxEdit1.EditValue.Replace(",", ";")
                        End If
                        If hasPickList Then
                            Return LookUpEdit1.EditValue.ToString
                        End If
                        If MultiLine Then
                            Return TextBox1.Text.ToString
                        End If
                        ' A code-1 field with no DBFieldDescriptor reads as an empty string, not
                        ' Nothing.
                        If DBFieldDescriptor IsNot Nothing Then
                            ' The contact company-name field is read from HyperLinkEdit1, the
                            ' editor RefreshText fills for that field when the current contact has
                            ' a company.
                            If TableTypeActive = ACTData.ACTTableName.TBL_CONTACT And DBFieldDescriptor.Name = "TBL_CONTACT.COMPANYNAME" Then
                                Return HyperLinkEdit1.Text.ToString
                            End If
                            Return TextEdit1.Text.ToString
                        End If
                        Return ""
                    Case 10
                        Return DateEdit1.Text.ToString
                    Case 12
                        Return DateEdit1.Text.ToString
                    ' Codes 7 to 9 read EditValue through CStr rather than Text, so the underlying
                    ' value is returned instead of its formatted display, and Nothing when the
                    ' editor holds no value.
                    Case 7, 8, 9
                        If hasPickList Then
                            Return CStr(LookUpEdit1.EditValue)
                        End If
                        Return CStr(TextEdit1.EditValue)
                    Case 16
                        Return HyperLinkEdit1.Text.ToString
                    Case 2
                        ' Codes 2, 3 and 4 share ReadTextFieldValue, so all three choose their
                        ' editor by the same flag order.
                        Return ReadTextFieldValue()
                    Case 3
                        Return ReadTextFieldValue()
                    Case 5
                        Return TextBox1.Text.ToString
                    Case 17
                        ' Code 17 follows UsePhoneHyperLink, the same flag RefreshText uses to
                        ' decide which editor to write.
                        If UsePhoneHyperLink Then
                            Return HyperLinkEdit1.Text.ToString
                        End If
                        Return TextEdit1.Text.ToString
                    Case 14
                        ' Codes 14 and 102 leave the Select and return Nothing; RefreshText also
                        ' writes nothing for them.
                        Exit Select
                    Case 11
                        Return DateEdit1.Text.ToString
                    Case 102
                        Exit Select
                    Case 4
                        Return ReadTextFieldValue()
                    Case 6
                        Return HyperLinkEdit1.Text.ToString
                    Case 0
                        ' Unchecked converts to False in IIf. Any other CheckState, Indeterminate
                        ' included, converts to True and yields "TRUE".
                        Return IIf(isChecked, "TRUE", "FALSE")
                End Select
                Return Nothing
            End Get
            Set(value As String)
                ' Setting TextValue can do more than store text: RefreshText may switch which
                ' editor is visible, repopulate a pick list, change the edit mask or generate
                ' incremental text.
                RefreshText(value)
            End Set
        End Property

        ''' <summary>
        ''' Chooses the editor for codes 2 to 4 in the order multi-select, multi-line, pick list,
        ''' then TextEdit1, the same order RefreshText writes them. A multi-select value is returned
        ''' as the combo's Text, without the semicolon conversion done for code 1.
        ''' </summary>
        Private Function ReadTextFieldValue() As String
            If isMultiSelect Then Return CheckedComboBoxEdit1.Text
            If MultiLine Then Return TextBox1.Text
            If hasPickList Then Return CStr(LookUpEdit1.EditValue)
            Return TextEdit1.Text
        End Function

        ''' <summary>
        ''' Only stores the flag. TextValue, ReadTextFieldValue and RefreshText consult it to pick
        ''' TextBox1 over the other editors.
        ''' </summary>
        <Category("Appearance")>
        Public Property MultiLine As Boolean
            Get
                Return _multiLine
            End Get
            Set(value As Boolean)
                _multiLine = value
            End Set
        End Property

        ''' <summary>
        ''' The getter reports WhiteSmoke for a read-only field that has a descriptor, whatever was
        ''' stored. The setter paints the control and every child with the stored value.
        ''' </summary>
        <Category("Color")>
        Public Property BackGroundColor As Color
            Get
                If DBFieldDescriptor IsNot Nothing Then
                    If isReadOnly Then
                        Return Color.WhiteSmoke
                    Else
                        Return _backGroundColor
                    End If
                Else
                    Return _backGroundColor
                End If
            End Get
            Set(value As Color)
                _backGroundColor = value
                BackColor = value
                DateEdit1.BackColor = value
                HyperLinkEdit1.BackColor = value
                CheckedComboBoxEdit1.BackColor = value
                Label1.BackColor = value
                LookUpEdit1.BackColor = value
                PanelIndicator.BackColor = value
                ' TextBox1 and TextEdit1 get white instead of Transparent. Any exception from
                ' assigning the color to those two is ignored, so the remaining children are still
                ' painted.
                If value = Color.Transparent Then
                    TextBox1.BackColor = Color.White
                    TextEdit1.BackColor = Color.White
                Else
                    Try
                        TextBox1.BackColor = value
                        TextEdit1.BackColor = value
                    Catch ex As Exception

                    End Try
                End If
                LabelFieldName.BackColor = value
                Label1.BackColor = value
                PanelRightControls.BackColor = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the stored value, which may be Transparent, while the children are
        ''' given Black in that case.
        ''' </summary>
        <Category("Color")>
        Public Property FontColor As Color
            Get
                Return _fontFocusColor
            End Get
            Set(value As Color)
                _fontFocusColor = value
                If value = Color.Transparent Then value = Color.Black
                TextBox1.ForeColor = value
                TextEdit1.ForeColor = value
                DateEdit1.ForeColor = value
                LookUpEdit1.ForeColor = value
                HyperLinkEdit1.ForeColor = value
                CheckedComboBoxEdit1.ForeColor = value
                Label1.ForeColor = value
                LabelFieldName.ForeColor = value
                Me.Invalidate()
            End Set
        End Property

        <Category("Color")>
        Public Property SoftenUnFocus As Boolean
            Get
                Return _softenUnFocus
            End Get
            Set(value As Boolean)
                _softenUnFocus = value
            End Set
        End Property

        ''' <summary>
        ''' Has no backing field; it reads and writes Label1's alignment directly.
        ''' </summary>
        <Category("Appearance")>
        Public Property AlignLabel As ContentAlignment
            Get
                Return Label1.TextAlign
            End Get
            Set(value As ContentAlignment)
                Label1.TextAlign = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The getter reads only TextBox1. The setter maps the alignment onto LabelFieldName and
        ''' TextEdit1 as Left to MiddleLeft/Near, Center to MiddleCenter/Center and Right to
        ''' MiddleRight/Far, so all three editors line up.
        ''' </summary>
        <Category("Appearance")>
        Public Property AlignText As HorizontalAlignment
            Get
                Return TextBox1.TextAlign
            End Get
            Set(value As HorizontalAlignment)
                Select Case value
                    Case HorizontalAlignment.Center
                        LabelFieldName.TextAlign = ContentAlignment.MiddleCenter
                        TextEdit1.Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Center
                    Case HorizontalAlignment.Left
                        LabelFieldName.TextAlign = ContentAlignment.MiddleLeft
                        TextEdit1.Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Near
                    Case HorizontalAlignment.Right
                        LabelFieldName.TextAlign = ContentAlignment.MiddleRight
                        TextEdit1.Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Far
                End Select
                TextBox1.TextAlign = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The same font object is given to every editor and to the control. In design mode the
        ''' control heights are recomputed at once, so the designer shows the new size.
        ''' </summary>
        <Category("Appearance")>
        Public Property Fonts As Font
            Get
                Return _fonts
            End Get
            Set(value As Font)
                _fonts = value
                DateEdit1.Font = _fonts
                HyperLinkEdit1.Font = _fonts
                CheckedComboBoxEdit1.Font = _fonts
                LookUpEdit1.Font = _fonts
                TextBox1.Font = _fonts
                TextEdit1.Font = _fonts
                Me.Font = _fonts
                If Me.DesignMode Then UpdateControlsHeight(Me, Nothing)
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The getter returns LightGray whenever the control is disabled and the stored color
        ''' otherwise. The setter only repaints.
        ''' </summary>
        <Category("Color")>
        Public Property BorderColor As Color
            Get
                If Not Me.Enabled Then
                    Return Color.LightGray
                Else
                    Return _borderColor
                End If
            End Get
            Set(value As Color)
                _borderColor = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' BorderSize, CornerDiameter, LabelWidth and ShowLabel only store their value and
        ''' Invalidate, so their effect appears on the next paint.
        ''' </summary>
        <Category("Appearance")>
        Public Property BorderSize As Integer
            Get
                Return _borderSize
            End Get
            Set(value As Integer)
                _borderSize = value
                Me.Invalidate()
            End Set
        End Property

        <Category("Appearance")>
        Public Property CornerDiameter As Integer
            Get
                Return _cornerDiameter
            End Get
            Set(value As Integer)
                _cornerDiameter = value
                Me.Invalidate()
            End Set
        End Property

        <Category("Appearance")>
        Public Property LabelWidth As Integer
            Get
                Return _labelWidth
            End Get
            Set(value As Integer)
                _labelWidth = value
                Me.Invalidate()
            End Set
        End Property

        <Category("Appearance")>
        Public Property ShowLabel As Boolean
            Get
                Return _showLabel
            End Get
            Set(value As Boolean)
                _showLabel = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Always returns -0.1; it has no setter and no backing field.
        ''' </summary>
        <Category("Appearance")>
        Public ReadOnly Property FocusColorVar As Double
            Get
                Return -0.1
            End Get
        End Property

        ''' <summary>
        ''' The value is kept in _impactBorderStyle by casting to BorderStyle and back.
        ''' PanelIndicator is visible only when the style is Indicator.
        ''' </summary>
        <Category("Appearance")>
        Public Property ImpactBorderStyle As ImpactBorderStyle
            Get
                Return CType(_impactBorderStyle, ImpactBorderStyle)
            End Get
            Set(value As ImpactBorderStyle)
                _impactBorderStyle = CType(value, BorderStyle)
                PanelIndicator.Visible = (value = ImpactBorderStyle.Indicator)
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Only stores the value; nothing is repainted or recalculated here.
        ''' </summary>
        <Category("Color")>
        Public Property EqualValue As Decimal
            Get
                Return _equalValue
            End Get
            Set(value As Decimal)
                _equalValue = value
            End Set
        End Property

        ''' <summary>
        ''' ColorEmpty, ColorLessThen, ColorEqualTo and ColorGreaterThen each replace Transparent
        ''' with White when set, so after a set their getters never return Transparent.
        ''' </summary>
        <Category("Color")>
        Public Property ColorEmpty As Color
            Get
                Return _ColorEmpty
            End Get
            Set(value As Color)
                If value = Color.Transparent Then value = Color.White
                _ColorEmpty = value
            End Set
        End Property

        <Category("Color")>
        Public Property ColorLessThen As Color
            Get
                Return _ColorLessThen
            End Get
            Set(value As Color)
                If value = Color.Transparent Then value = Color.White
                _ColorLessThen = value
            End Set
        End Property

        <Category("Color")>
        Public Property ColorEqualTo As Color
            Get
                Return _ColorEqualTo
            End Get
            Set(value As Color)
                If value = Color.Transparent Then value = Color.White
                _ColorEqualTo = value
            End Set
        End Property

        <Category("Color")>
        Public Property ColorGreaterThen As Color
            Get
                Return _ColorGreaterThen
            End Get
            Set(value As Color)
                If value = Color.Transparent Then value = Color.White
                _ColorGreaterThen = value
            End Set
        End Property

        ''' <summary>
        ''' Setting the state invalidates the control so the check is redrawn; TextValue's code 0
        ''' reads it back as "TRUE" or "FALSE".
        ''' </summary>
        <Category("Appearance")>
        Private Property isChecked As CheckState
            Get
                Return _isChecked
            End Get
            Set(value As CheckState)
                _isChecked = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Writes a value into the editor picked first by special cases, then by ActFieldDataType,
        ''' and last may generate incremental text. Nothing is passed through as Nothing or an empty
        ''' string, depending on the editor. Any exception is logged and not rethrown, so a failed
        ''' write can leave the editors partly updated.
        ''' </summary>
        Private Sub RefreshText(ByVal value As Object)
            Try
                ' For the contact company-name field, the current contact's CompanyID text is
                ' compared with the literal here. On a match the plain TextEdit1 is shown and
                ' filled; otherwise HyperLinkEdit1 is. With no current contact nothing is written.
                ' Either way the method exits before the data-type dispatch and the incremental
                ' step.
                If TableTypeActive = ACTData.ACTTableName.TBL_CONTACT And DBFieldDescriptor.Name = "TBL_CONTACT.COMPANYNAME" Then
                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                        If HostApplication.ApplicationState.CurrentContact.CompanyID.ToString = "00000000-0000-0000-0000-000000000000" Then
                            HyperLinkEdit1.Visible = False
                            CheckedComboBoxEdit1.Visible = False
                            TextEdit1.Visible = True
                            TextEdit1.BringToFront()
                            If IsNothing(value) Then
                                Me.TextEdit1.Text = Nothing
                            Else
                                Me.TextEdit1.Text = value.ToString
                            End If
                        Else
                            HyperLinkEdit1.Visible = True
                            HyperLinkEdit1.BringToFront()
                            TextEdit1.Visible = False
                            If IsNothing(value) Then
                                Me.HyperLinkEdit1.Text = Nothing
                            Else
                                Me.HyperLinkEdit1.Text = value.ToString
                            End If
                        End If
                    End If
                    Exit Sub
                End If
                ' File pickers and folder pickers always display through HyperLinkEdit1 and skip
                ' the data-type dispatch and incremental step.
                If Me.TextBoxType = TextBoxType.FilePicker Then
                    HyperLinkEdit1.Visible = True
                    HyperLinkEdit1.BringToFront()
                    TextEdit1.Visible = False
                    If IsNothing(value) Then
                        Me.HyperLinkEdit1.Text = Nothing
                    Else
                        Me.HyperLinkEdit1.Text = value.ToString
                    End If

                    Exit Sub
                End If
                If Me.TextBoxType = TextBoxType.FolderPicker Then
                    HyperLinkEdit1.Visible = True
                    HyperLinkEdit1.BringToFront()
                    TextEdit1.Visible = False
                    If IsNothing(value) Then
                        Me.HyperLinkEdit1.Text = Nothing
                    Else
                        Me.HyperLinkEdit1.Text = value.ToString
                    End If

                    Exit Sub
                End If
                ' The indicator panel is raised first and TextEdit1 second, which leaves TextEdit1
                ' on top. The value goes to EditValue as a string.
                If Me.TextBoxType = TextBoxType.Timer Then
                    PanelIndicator.BringToFront()
                    TextEdit1.BringToFront()
                    If IsNothing(value) Then
                        Me.TextEdit1.EditValue = Nothing
                    Else
                        Me.TextEdit1.EditValue = value.ToString
                    End If
                    Exit Sub
                End If
                Select Case Me.ActFieldDataType

                    ' IsDate accepts a Date or a string that parses as one. Anything else,
                    ' including Nothing or "", clears both EditValue and Text so no stale date
                    ' stays visible.
                    Case 10, 11, 12, 13

                        If IsDate(value) Then
                            Me.DateEdit1.EditValue = value
                        Else
                            Me.DateEdit1.EditValue = Nothing
                            Me.DateEdit1.Text = ""
                        End If

                    ' Code 15 leaves every editor untouched.
                    Case 15
                        Exit Select
                    Case 1
                        ' The value is stored semicolon-separated, e.g. "A,B" becomes "A;B";
                        ' Nothing becomes an empty selection.
                        If isMultiSelect Then
                            If IsNothing(value) Then
                                CheckedComboBoxEdit1.EditValue = String.Empty
                            Else
                                CheckedComboBoxEdit1.EditValue = (value.ToString.Replace(",", ";"))
                            End If

                            CheckedComboBoxEdit1.Invalidate()
                        Else
                            If hasPickList Then
                                If IsNothing(value) Then

                                    LookUpEdit1.EditValue = String.Empty

                                Else

                                    ' Inside a CascadingPanel the pick list is reloaded before the
                                    ' value is assigned, so the value can match the freshly loaded
                                    ' items.
                                    If TypeOf (Me.Parent) Is CascadingPanel Then
                                        Me.PopulatePickList()
                                    End If
                                    ' The "Scheduled For" field is set through the lookup's
                                    ' display Text rather than EditValue.
                                    If ACTField = "Scheduled For" Then
                                        Me.LookUpEdit1.Text = value.ToString()
                                    Else
                                        LookUpEdit1.EditValue = value
                                    End If


                                    ' A failure while updating the tab page is ignored, so the
                                    ' value already assigned stays in place.
                                    Try
                                        UpdateTabControlPage(value)
                                    Catch ex As Exception


                                    End Try


                                End If
                            Else

                                If IsNothing(value) Then
                                    Me.TextEdit1.Text = Nothing
                                Else
                                    Me.TextEdit1.Text = value.ToString
                                End If

                            End If
                        End If

                    Case 16

                        If IsNothing(value) Then
                            Me.HyperLinkEdit1.Text = Nothing
                        Else
                            Me.HyperLinkEdit1.Text = value.ToString
                        End If

                    ' Codes 7 to 9 assign the raw value without ToString, so its original type
                    ' reaches EditValue.
                    Case 7, 8, 9


                        If hasPickList Then

                            If IsNothing(value) Then
                                LookUpEdit1.EditValue = String.Empty
                            Else
                                LookUpEdit1.EditValue = value
                            End If


                        Else
                            TextEdit1.EditValue = value
                        End If


                    ' Code 17 writes to HyperLinkEdit1 or TextEdit1 according to
                    ' UsePhoneHyperLink, mirroring the getter.
                    Case 17


                        If UsePhoneHyperLink = True Then

                            If IsNothing(value) Then
                                HyperLinkEdit1.Text = Nothing
                            Else
                                HyperLinkEdit1.Text = value.ToString
                            End If

                        Else
                            If IsNothing(value) Then
                                TextEdit1.Text = Nothing
                            Else
                                TextEdit1.Text = value.ToString
                            End If

                        End If
                    ' Codes 2 to 4 check multi-select, multi-line, pick list and plain text in the
                    ' same order ReadTextFieldValue reads them back.
                    Case 2, 3, 4

                        If isMultiSelect Then
                            If IsNothing(value) Then
                                CheckedComboBoxEdit1.Text = Nothing
                            Else
                                CheckedComboBoxEdit1.Text = value.ToString
                            End If
                        Else
                            If MultiLine Then
                                If IsNothing(value) Then
                                    TextBox1.Text = Nothing
                                Else
                                    TextBox1.Text = value.ToString
                                End If
                            Else
                                If hasPickList Then
                                    If IsNothing(value) Then
                                        LookUpEdit1.EditValue = String.Empty
                                    Else
                                        If TypeOf (Me.Parent) Is CascadingPanel Then
                                            Me.PopulatePickList()
                                        End If
                                        ' The display Text is set before EditValue, so the lookup
                                        ' shows the value even when the assignment does not match
                                        ' an item.
                                        Me.LookUpEdit1.Text = value.ToString
                                        LookUpEdit1.EditValue = value
                                    End If
                                Else
                                    If IsNothing(value) Then
                                        TextEdit1.Text = Nothing
                                    Else
                                        TextEdit1.Text = value.ToString
                                        ' Unless the mask is "n0", it is rebuilt from the value by
                                        ' replacing each digit with "#", e.g. "555-1234" gives
                                        ' "###-####". It is reassigned only when different, so the
                                        ' mask follows the shape of the last value written.
                                        If TextEdit1.Properties.Mask.EditMask <> "n0" Then
                                            If TextEdit1.Properties.Mask.EditMask.ToString <> Regex.Replace(CStr(value), "[1234567890]", "#") Then
                                                TextEdit1.Properties.Mask.EditMask = Regex.Replace(CStr(value), "[1234567890]", "#")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Case 5

                        If IsNothing(value) Then
                            TextBox1.Text = Nothing
                        Else
                            TextBox1.Text = value.ToString
                        End If

                    Case 14
                        Exit Select
                    Case 102
                        Exit Select
                    Case 6

                        If IsNothing(value) Then
                            HyperLinkEdit1.Text = Nothing
                        Else
                            HyperLinkEdit1.Text = value.ToString
                        End If

                    ' The value is compared with True; any value that is not equal to True
                    ' unchecks the box.
                    Case 0

                        If value = True Then
                            isChecked = CheckState.Checked
                        Else
                            isChecked = CheckState.Unchecked
                        End If
                End Select

                ' After the normal write, when GenerateOnNew is set, a value that trims to empty
                ' or "0" triggers GenerateIncrementalText; e.g. " 0 " trims to "0" and generates
                ' new text.
                If Me.TextBoxType = TextBoxType.Incremental Then

                    If GenerateOnNew Then
                        Dim incrementalValue = value

                        If incrementalValue = Nothing Then
                            incrementalValue = String.Empty
                        Else
                            incrementalValue = incrementalValue.ToString.Trim
                        End If

                        If incrementalValue = String.Empty Or incrementalValue = "0" Then
                            GenerateIncrementalText()
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Errors are logged under this tag and swallowed, so callers of TextValue never
                ' see them.
                LogError.Write(ex, "BaseControl:RefreshText")
            End Try
        End Sub

        ''' <summary>
        ''' Passes control to SetValue with no arguments.
        ''' </summary>
        Private Sub CheckedComboBoxEdit1_Close()
            SetValue()
        End Sub

        ''' <summary>
        ''' Records that the checked combo's style changed by setting _checkedStyleChanged.
        ''' </summary>
        Private Sub CheckedComboBoxEdit_OnStyleChanged(sender As System.Object, eventArgs As System.EventArgs)
            _checkedStyleChanged = True
        End Sub

        ''' <summary>
        ''' BeginInvoke queues the button placement on the popup window's thread, so it runs after
        ''' this handler returns. If sender is not a popup control, the cast fails and the error is
        ''' logged.
        ''' </summary>
        Private Sub CheckedComboBoxEditOnPopup(sender As Object, eventArgs As EventArgs)
            Try
                Dim p As Control = CType(sender, DevExpress.Utils.Win.IPopupControl).PopupWindow
                p.BeginInvoke(New MethodInvoker(Sub()
                                                    AddEditButtonToCheckedComboFooter(p)
                                                End Sub))

            Catch ex As Exception
                LogError.Write(ex, "CheckedComboBoxEditOnPopup")
            End Try

        End Sub

        ' Finds the "OK" button within the popup window and places the "Edit" button
        ' into its footer.
        Private Sub AddEditButtonToCheckedComboFooter(popupWindow As Control)


            ' checkedEditButton is one reused instance. If the popup builds a new footer panel,
            ' the button is moved there instead of a new one being made.
            Try
                ' Locate the "OK" button that delimits the footer / button area
                Dim ok As Control = FindControlByText(popupWindow, "OK")
                If ok Is Nothing Then Exit Sub

                ' The footer panel is the parent of the "OK" button.
                Dim buttonsPanel As Control = ok.Parent
                If buttonsPanel Is Nothing Then Exit Sub

                ' Define the style and size so it aligns visually with the native buttons
                checkedEditButton.Name = "checkedEditButton"
                checkedEditButton.Text = "Edit"
                checkedEditButton.FlatStyle = FlatStyle.System
                ' The button is 45 pixels wide and takes its height from the OK button, so the two
                ' sit level.
                checkedEditButton.Width = 45
                checkedEditButton.Height = ok.Height

                ' Ensure the button belongs to the footer panel
                If Not ReferenceEquals(checkedEditButton.Parent, buttonsPanel) Then
                    If checkedEditButton.Parent IsNot Nothing Then
                        checkedEditButton.Parent.Controls.Remove(checkedEditButton)
                    End If

                    buttonsPanel.Controls.Add(checkedEditButton)
                End If

                ' Position the button at the left of the footer
                checkedEditButton.Left = 5
                checkedEditButton.Top = (buttonsPanel.ClientSize.Height - checkedEditButton.Height) \ 2

                ' This second assignment gives the final Top, putting the button's bottom 7 pixels
                ' above the panel's bottom: with a panel 40 high and a button 23 high, Top = 40 -
                ' 30 = 10.
                checkedEditButton.Top = checkedEditButton.Parent.Height - (checkedEditButton.Height + 7)
                ' Brought to the front so the panel's own controls do not cover it.
                checkedEditButton.BringToFront()

            Catch ex As Exception
                ' A failure is only logged; the popup stays usable without the Edit button.
                LogError.Write(ex, "AddEditButtonToCheckedComboFooter")

            End Try


        End Sub

        ''' <summary>
        ''' Searches depth-first, testing each child before its own children and taking siblings in
        ''' Controls order. It returns the first control whose Text matches case-insensitively, or
        ''' Nothing. The parent's own Text is never tested.
        ''' </summary>
        Private Function FindControlByText(parent As Control, text As String) As Control

            For Each c As Control In parent.Controls
                If String.Equals(c.Text, text, StringComparison.OrdinalIgnoreCase) Then
                    Return c
                End If
                If c.HasChildren Then
                    Dim nested = FindControlByText(c, text)
                    If nested IsNot Nothing Then
                        Return nested
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' With a pick list, a cascading panel opens its file through the shell, and only when the
        ''' file exists. Otherwise the descriptor's pick list is edited in a modal dialog owned by
        ''' HostApplication, and on OK the list is reloaded through PopulatePickList. Without a pick
        ''' list a message names the column.
        ''' </summary>
        Private Sub checkedEditButton_Click(sender As Object, e As EventArgs)

            Try

                If hasPickList Then

                    If TypeOf (Me.Parent) Is CascadingPanel Then

                        Dim p As Gallanex.Common.Components.CascadingPanel = Me.Parent
                        Dim o As String = p.CascadingExcelFile
                        If File.Exists(o) Then
                            Process.Start(o)
                        End If

                    Else

                        Dim pickListEditor As frmPickListEditor

                        Dim pickLists As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickLists().Item(DBFieldDescriptor)


                        ' Both sides are upper-cased, so "regarding" in any case matches. The
                        ' regarding list comes from the activity's type, or from the template's
                        ' type when no activity is set.
                        If TableType = ACTData.ACTTableName.TBL_ACTIVITY And ACTField.ToUpper = "Regarding".ToUpper Then
                            If Not Me.Activity Is Nothing Then
                                pickLists = HostFramework.Activities.GetRegardingPicklist(Me.Activity.Type)
                            Else
                                pickLists = HostFramework.Activities.GetRegardingPicklist(Me.ActivityTemplate.Type)

                            End If
                        End If
                        pickListEditor = New frmPickListEditor(CommonPlugin.ACTFM, pickLists, String.Empty, False)
                        Try
                            If pickListEditor.ShowDialog(HostApplication) = DialogResult.OK Then
                                PopulatePickList()
                            End If
                        Finally
                            ' Disposing in Finally frees the dialog even when ShowDialog or
                            ' PopulatePickList throws.
                            pickListEditor.Dispose()
                        End Try

                    End If
                Else
                    MessageBox.Show("There is not pick list attached to the field: " & ColumnName, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If


            Catch ex As Exception
                ' Errors are passed back to the caller rather than logged here.
                Throw ex
            End Try

        End Sub

    End Class

End Namespace
