' Keeps a rich text box and a command-bar toolbar and context menu in step in both directions.
' Load attaches the context menu and the selection and text handlers, then fills the font-size
' list. Each selection change pushes undo, redo, clipboard, alignment, bullet and font state into
' the commands, and command value changes push font name, size or colour back onto the selection.
' Key presses and text changes raise IsDirtyChanged outside design mode. Commands are looked up by
' string key, so the keys used here must match those defined on UiCommandManager1.
Imports ComponentModel = System.ComponentModel
Imports Janus.Windows
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Utilities
Imports System.IO
Imports System.Windows.Forms

Partial Public Class usrRTFEditor
    Inherits System.Windows.Forms.UserControl

#Region " Private Attributes "


#End Region

#Region " Public Interface "

    ''' <summary>
    ''' The property is typed as Object so the designer's folder editor can set it, but the setter
    ''' converts with CStr, so a value that cannot become a String throws.
    ''' </summary>
    <ComponentModel.Description("Set the default path to open when inserting a document."), ComponentModel.Browsable(True), ComponentModel.Category("Custom"), ComponentModel.Editor(GetType(System.Windows.Forms.Design.FolderNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
Public Property InsertDocumentPath() As Object
        Get
            Return _InsertDocumentPath
        End Get
        Set(ByVal value As Object)
            _InsertDocumentPath = CStr(value)
        End Set
    End Property


#End Region

#Region " Private Methods "

    Private Sub ursRTF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The panel fills the whole control and draws no border of its own.
            PanelRTF.Dock = System.Windows.Forms.DockStyle.Fill
            PanelRTF.BorderStyle = BorderStyle.None
            Dim reset As Boolean

            reset = False

            If reset Then


                RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill

                RichTextBox1.HideSelection = False
                RichTextBox1.BorderStyle = BorderStyle.None
                RichTextBox1.AcceptsTab = True

                Try
                    Me.PanelRTF.Controls.Add(RichTextBox1)
                Catch err As OutOfMemoryException
                    reset = MessageBox.Show(err.Message & vbCr & vbCr & "Do you want to reset this memo field?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes
                    If reset Then
                        RichTextBox1.Rtf = ""
                        Me.PanelRTF.Controls.Add(RichTextBox1)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ursRTF_Load:Add")
                End Try

                RichTextBox1.BorderStyle = BorderStyle.None


            End If

            ' The context menu is bound to the rich text box here, at load time, rather than in
            ' the designer.
            UiCommandManager1.SetContextMenu(RichTextBox1, Me.UiContextMenu1)
            ' These handlers are attached at load time, not by a Handles clause, so selection and
            ' text changes only update the commands and raise the dirty event once the control has
            ' loaded.
            AddHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
            AddHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged

            ' The size list is filled here so the selection-sync handler has items to match
            ' against.
            PopulateFontSizeCombo()
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Font from the current FontName and FontSize command values and the Bold, Italic and
    ''' Underline check states. For example, size 12 with Bold and Italic checked gives Font(family,
    ''' 12, Bold Or Italic).
    ''' </summary>
    Private Function CreateFont() As Font

        Try


            Dim fontFam As FontFamily = DirectCast(Me.UiCommandManager1.Commands("FontName").ControlValue, FontFamily)
            Dim size As Single = CSng(Me.UiCommandManager1.Commands("FontSize").ControlValue)

            Dim fStyle As FontStyle = FontStyle.Regular
            If Me.UiCommandManager1.Commands("FontBold").IsChecked Then
                fStyle = fStyle Or FontStyle.Bold
            End If
            If Me.UiCommandManager1.Commands("FontItalic").IsChecked Then
                fStyle = fStyle Or FontStyle.Italic
            End If
            If Me.UiCommandManager1.Commands("FontUnderline").IsChecked Then
                fStyle = fStyle Or FontStyle.Underline
            End If
            ' A size of 0 falls back to 8.25 points.
            If size = 0 Then size = 8.25
            Return New Font(fontFam, size, fStyle)
        Catch ex As Exception
            ' Any failure, such as a missing command key, a value that is not a FontFamily, or a
            ' size that will not convert, yields Verdana 8.25 regular instead of an exception.
            Return New Font("Verdana", 8.25, FontStyle.Regular)
        End Try

    End Function

    ''' <summary>
    ''' Adds 8 through 12, then 14 through 32 in steps of 2, which is 15 entries in all. Each value
    ''' is stored as a Single so it can match SizeInPoints when the selection changes.
    ''' </summary>
    Private Sub PopulateFontSizeCombo()
        Try
            Dim comboBox As EditControls.UIComboBox = Me.UiCommandManager1.Commands("FontSize").GetUIComboBox
            Dim i As Integer

            For i = 8 To 12

                Dim item As New EditControls.UIComboBoxItem(CSng(i))
                comboBox.Items.Add(item)
            Next
            For i = 14 To 32 Step 2
                Dim item As New EditControls.UIComboBoxItem(CSng(i))
                comboBox.Items.Add(item)
            Next

            ' Index 0 selects 8 as the initial size.
            comboBox.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "PopulateFontSizeCombo")
        End Try
    End Sub

    ''' <summary>
    ''' Each new Font keeps the two properties of the current selection font that were not changed.
    ''' SelectionFont is Nothing when the selection spans several fonts, so name and size changes
    ''' are then ignored, while a colour change still applies.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged
        Try
            Select Case e.Command.Key
                Case "FontName"
                    If Me.RichTextBox1.SelectionFont IsNot Nothing Then
                        Dim fontFam As FontFamily = DirectCast(e.Command.ControlValue, FontFamily)
                        Dim f As New Font(fontFam, RichTextBox1.SelectionFont.Size, RichTextBox1.SelectionFont.Style)
                        RichTextBox1.SelectionFont = f
                    End If
                Case "FontSize"
                    If Me.RichTextBox1.SelectionFont IsNot Nothing Then

                        Dim size As Single = CSng(e.Command.ControlValue)
                        Dim f As New Font(RichTextBox1.SelectionFont.FontFamily, size, RichTextBox1.SelectionFont.Style)
                        RichTextBox1.SelectionFont = f
                    End If
                Case "FontColor"
                    RichTextBox1.SelectionColor = CType(e.Command.ControlValue, System.Drawing.Color)
            End Select
            ' Afterwards the context menu is closed and focus goes back to the text so typing can
            ' continue.
            Me.UiContextMenu1.Close()
            RichTextBox1.Focus()
        Catch ex As Exception
            LogError.Write(ex, "uiCommandManager1_CommandControlValueChanged")
        End Try

    End Sub

    Private Sub uiCommandManager1_CommandMouseHover(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandMouseHover

        Try


            ' The tooltip is built when the mouse hovers, so it names the action that is currently
            ' undoable or redoable, for example "Undo " followed by the rich text box's action
            ' name.
            Select Case e.Command.Key
                Case "Undo"
                    e.Command.ToolTipText = "Undo " & RichTextBox1.UndoActionName
                Case "Redo"
                    e.Command.ToolTipText = "Redo " & RichTextBox1.RedoActionName
            End Select
        Catch ex As Exception
            LogError.Write(ex, "uiCommandManager1_CommandMouseHover")
        End Try

    End Sub

    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyDown

        Try

            Select Case e.KeyCode
                ' F5 inserts the short date, the short time and the user's full name at the caret,
                ' replacing any selection.
                Case Keys.F5
                    'insert current user and date/time at cursor position
                    Dim fullName As String = String.Empty

                    Try
                        ' If the name lookup fails, the error is swallowed and only the date and
                        ' time are inserted.
                        fullName = CType(Me, CustomControls.RichTextBoxGallanex).HostFramework.Contacts.GetMyRecord.FullName & " "
                    Catch
                    End Try
                    Me.RichTextBox1.SelectedText = Now.ToShortDateString & " " & Now.ToShortTimeString & " " & fullName
                    Me.RichTextBox1.Focus()
                Case Keys.F3
                    ' F3 selects the first "<<INSERT>>" placeholder in the text.
                    Me.RichTextBox1.Find("<<INSERT>>")
                Case -e.Shift 'backtab
            End Select
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Typing a character raises IsDirtyChanged both here and from the TextChanged handler.
    ''' </summary>
    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress
        'changes enabled state of save menu option
        Try
            If Not Me.DesignMode Then
                RaiseEvent IsDirtyChanged(Me, New System.EventArgs)
            End If
        Catch ex As Exception
            LogError.Write(ex, "RichTextBox1_KeyPress")
        End Try

    End Sub

    ''' <summary>
    ''' Runs when either colour command pops up. With an empty selection or a mixed-font selection
    ''' the picker shows no colour; otherwise it shows the selection's colour.
    ''' </summary>
    Private Sub FontColor_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles FontColor1.Popup, FontColor2.Popup
        If Me.RichTextBox1.SelectionFont IsNot Nothing Then
            If Me.RichTextBox1.SelectionLength = 0 Then
                Me.cmdFontColor.ControlValue = Nothing
            Else
                Me.cmdFontColor.ControlValue = Me.RichTextBox1.SelectionColor
            End If
        Else
            Me.cmdFontColor.ControlValue = Nothing
        End If

    End Sub

    ''' <summary>
    ''' TextChanged also fires for pastes and for text set in code, so those mark the control dirty
    ''' as well. The DesignMode check keeps the event from firing in the designer.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'set dirty flag high
        Try
            If Not Me.DesignMode Then
                RaiseEvent IsDirtyChanged(Me, New System.EventArgs)
            End If
        Catch ex As Exception
            LogError.Write(ex, "RichTextBox1_TextChanged")
        End Try

    End Sub

    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try


            UiCommandManager1.Commands("Undo").IsEnabled = RichTextBox1.CanUndo
            UiCommandManager1.Commands("Redo").IsEnabled = RichTextBox1.CanRedo
            ' Both paste commands are enabled only when the clipboard holds plain text, because
            ' only the Text format is checked.
            Dim myFormat As DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)
            UiCommandManager1.Commands("Paste").IsEnabled = RichTextBox1.CanPaste(myFormat)
            UiCommandManager1.Commands("PasteUnformatted").IsEnabled = RichTextBox1.CanPaste(myFormat)
            UiCommandManager1.Commands("Copy").IsEnabled = (RichTextBox1.SelectedText.Length > 0)
            UiCommandManager1.Commands("Cut").IsEnabled = (RichTextBox1.SelectedText.Length > 0)

            ' All three alignment checks are cleared first, so at most one is checked after the
            ' Select Case.
            UiCommandManager1.Commands("AlignLeft").IsChecked = False
            UiCommandManager1.Commands("AlignCenter").IsChecked = False
            UiCommandManager1.Commands("AlignRight").IsChecked = False
            Select Case RichTextBox1.SelectionAlignment
                Case HorizontalAlignment.Left
                    UiCommandManager1.Commands("AlignLeft").IsChecked = True
                Case HorizontalAlignment.Right
                    UiCommandManager1.Commands("AlignRight").IsChecked = True
                Case HorizontalAlignment.Center
                    UiCommandManager1.Commands("AlignCenter").IsChecked = True
            End Select

            UiCommandManager1.Commands("Bullets").IsChecked = RichTextBox1.SelectionBullet

            Dim fontFamily As EditControls.UIFontPicker = UiCommandManager1.Commands("FontName").GetUIFontPicker
            Dim fontSize As EditControls.UIComboBox = UiCommandManager1.Commands("FontSize").GetUIComboBox

            ' SelectionFont is Nothing for a mixed-font selection, in which case the font name and
            ' size boxes are blanked.
            If RichTextBox1.SelectionFont IsNot Nothing Then
                fontFamily.SelectedValue = RichTextBox1.SelectionFont.FontFamily
                Dim sz As Single = RichTextBox1.SelectionFont.SizeInPoints
                Dim szCB As EditControls.UIComboBox = UiCommandManager1.Commands("FontSize").GetUIComboBox
                ' A size missing from the list, for example 13, matches no item, so the number is
                ' shown as plain text in the box instead.
                fontSize.SelectedValue = sz
                If szCB.SelectedItem Is Nothing Then
                    fontSize.Text = sz.ToString
                End If

                ' The check states mirror the selection's font, including strikeout.
                UiCommandManager1.Commands("FontBold").IsChecked = RichTextBox1.SelectionFont.Bold
                UiCommandManager1.Commands("FontItalic").IsChecked = RichTextBox1.SelectionFont.Italic
                UiCommandManager1.Commands("FontUnderline").IsChecked = RichTextBox1.SelectionFont.Underline
                UiCommandManager1.Commands("FontStrikeThru").IsChecked = RichTextBox1.SelectionFont.Strikeout
            Else
                fontFamily.Text = ""
                fontSize.Text = ""
            End If
        Catch ex As Exception
            LogError.Write(ex, "RichTextBox1_SelectionChanged")
        End Try

    End Sub

#End Region

End Class
