' Provides a form for editing a rich-text template that holds merge fields, using a TX Text
' Control created at runtime in the place of TextBox1. When the control becomes visible it loads
' rich text from the shared file path and then from the string passed to the constructor.
' Double-clicking a contact field name from the host framework inserts it as a text field shown as
' "<name>". Editing a field so it loses a bracket removes it, and the close button saves the
' document back to the same path as RTF. When math functions are shown, buttons write canned
' If/Else source into TextBox1 and compile and run that text through CompilerDynamicVB.
Imports System
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Gallanex.Common.Utilities


Partial Public Class frmFieldBuilder
    ''' <summary>
    ''' Shared, so one path is seen by every instance of this form; setting FileNameandPath on one
    ''' form changes it for all of them.
    ''' </summary>
    Private Shared _FileNameandPath As String = String.Empty
    Private _RTFString As String = String.Empty
    ''' <summary>
    ''' A single LoadSettings instance shared by every form.
    ''' </summary>
    Friend Shared LoadSettings As TXTextControl.LoadSettings = New TXTextControl.LoadSettings

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Both the file load on show and the save on close use this path.
    ''' </summary>
    Public Property FileNameandPath() As String
        Get
            Return _FileNameandPath
        End Get
        Set(ByVal Value As String)
            _FileNameandPath = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the control's Text, not the _RTFString field that the second constructor
    ''' fills.
    ''' </summary>
    Public Property RTFString() As String
        Get
            Return TextControl1.Text
        End Get
        Set(ByVal Value As String)
            TextControl1.Text = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Leaves HostApplication and HostFramework as Nothing, so PopulateContactFields on Load
        ' ends in its Catch and logs the error. The control gets TextBox1's location and size, and
        ' TextBox1 is hidden so only the editor shows.
        TextControl1 = New TXTextControl.TextControl
        Me.GroupBox1.Controls.Add(TextControl1)
        TextControl1.Location = TextBox1.Location
        TextControl1.Size = TextBox1.Size
        TextControl1.Visible = True
        TextBox1.Visible = False
        TextControl1.BringToFront()
        TextControl1.Focus()

    End Sub
    ''' <summary>
    ''' ShowMathFunctions set to False hides the test button and both canned-routine buttons.
    ''' RTFString is kept in _RTFString and is only loaded later, when the control becomes visible.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ShowMathFunctions As Boolean, ByVal RTFString As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        _RTFString = RTFString

        If ShowMathFunctions = False Then
            Me.uiBtnTest.Visible = False
            Me.UiBtnInsertIFElseDate.Visible = False
            Me.UiBtnInsertIFElseString.Visible = False
        End If

        ' Same swap as the parameterless constructor: the TX control takes TextBox1's bounds, and
        ' TextBox1 is hidden behind it.
        TextControl1 = New TXTextControl.TextControl
        Me.GroupBox1.Controls.Add(TextControl1)
        TextControl1.Location = TextBox1.Location
        TextControl1.Size = TextBox1.Size
        TextControl1.Visible = True
        TextBox1.Visible = False
        TextControl1.BringToFront()
        TextControl1.Focus()

    End Sub

    ''' <summary>
    ''' Runs only on becoming visible, not on hiding. A missing or empty path skips the file load,
    ''' and the caret is moved to the end of the loaded text.
    ''' </summary>
    Private Sub TextControl1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.VisibleChanged
        If DirectCast(sender, TXTextControl.TextControl).Visible Then
            If System.IO.File.Exists(FileNameandPath) Then
                TextControl1.Focus()
                TextControl1.Load(FileNameandPath, TXTextControl.StreamType.RichTextFormat)
                TextControl1.Selection.Start = TextControl1.Text.Length
            End If
            ' This runs after the file load and loads the rich text passed to the constructor,
            ' when there is any.
            If Not String.IsNullOrEmpty(_RTFString) Then
                TextControl1.Load(_RTFString, TXTextControl.StringStreamType.RichTextFormat)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Despite its name, the Handles clause wires this to TextFieldEntered. The two special fields
    ''' select list entries 1 and 2 by position. Any other field shows its display text, brackets
    ''' included, in lblFieldName and its Name in lblFieldSQL.
    ''' </summary>
    Private Sub TextControl1_TextFieldClicked(ByVal sender As Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldEntered
        Try
            If e.TextField.Name = "(Macro)" Then
                MessageBox.Show("Macros are not supported at this time", "Macros", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.lblFieldName.Text = ""
                Me.lblFieldSQL.Text = ""
                Exit Sub
            End If
            If e.TextField.Name = "(Unique Contact ID#)" Then
                Me.lblFieldName.Text = "(Unique Contact ID#)"
                Me.lblFieldSQL.Text = "(Macro)"
                Me.ListBoxFields.SelectedIndex = 1
            ElseIf e.TextField.Name = "(Database - Attachments Folder)" Then
                Me.lblFieldName.Text = "(Database - Attachments Folder)"
                Me.lblFieldSQL.Text = "(Macro)"
                Me.ListBoxFields.SelectedIndex = 2
            Else
                Me.lblFieldName.Text = e.TextField.Text
                Me.lblFieldSQL.Text = e.TextField.Name
            End If
        Catch ex As Exception
            LogError.Write(ex, "TextControl1_TextFieldClicked")
        End Try
    End Sub
    Private Sub TextControl1_TextFieldEntered(ByVal sender As Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldEntered
        Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' sender is the ListBox, read late-bound, so Text is the selected item's text. A "(Macro)"
    ''' entry is refused, while the two special entries and ordinary fields are inserted with
    ''' matching text and name. For example, "City" becomes a field showing "&lt;City&gt;" with the
    ''' Name "City".
    ''' </summary>
    Private Sub ListBoxFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxFields.DoubleClick
        Try
            If sender.Text = "(Macro)" Then
                MessageBox.Show("Macros are not supported at this time", "Macros", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.lblFieldName.Text = ""
                Me.lblFieldSQL.Text = ""
                Exit Sub
            End If

            If sender.Text = "(Unique Contact ID#)" Then
                Me.InsertField("(Unique Contact ID#)", "(Unique Contact ID#)")
                Me.lblFieldName.Text = "(Unique Contact ID#)"
                Me.lblFieldSQL.Text = "(Macro)"
            ElseIf sender.Text = "(Database - Attachments Folder)" Then
                Me.InsertField("(Database - Attachments Folder)", "(Database - Attachments Folder)")
                Me.lblFieldName.Text = "(Database - Attachments Folder)"
                Me.lblFieldSQL.Text = "(Macro)"
            Else
                Me.InsertField(sender.text, sender.text)
                Me.lblFieldName.Text = sender.text
                Me.lblFieldSQL.Text = sender.text
            End If


        Catch ex As Exception
            LogError.Write(ex, "ListBoxFields_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Only saves; an empty or invalid FileNameandPath makes Save throw, and the error is logged
    ''' rather than shown.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Try
            TextControl1.Save(Me.FileNameandPath, TXTextControl.StreamType.RichTextFormat)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnClose_Click")
        End Try
    End Sub

    ''' <summary>
    ''' On a right click, each context menu command is enabled from the sender's current state
    ''' before the menu opens at the click point. Cut follows CanCopy, since both need a selection.
    ''' Insert follows TextFields.CanAdd. IIf returns Object, which is converted to
    ''' InheritableBoolean.
    ''' </summary>
    Private Sub textControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextControl1.MouseDown
        Try
            Dim ptLocation As New Point(e.X, e.Y)

            ' if the right mouse button was clicked, display
            ' the pop up menu (this menu could be also
            ' used within the normal Windows Form Designer)
            If (e.Button = MouseButtons.Right) Then

                CType(Me.mnuEdit_Cut, Janus.Windows.UI.CommandBars.UICommand).Enabled = IIf(DirectCast(sender, TXTextControl.TextControl).CanCopy, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                CType(Me.mnuEdit_Copy, Janus.Windows.UI.CommandBars.UICommand).Enabled = IIf(DirectCast(sender, TXTextControl.TextControl).CanCopy, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                CType(Me.mnuEdit_Paste, Janus.Windows.UI.CommandBars.UICommand).Enabled = IIf(DirectCast(sender, TXTextControl.TextControl).CanPaste, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                CType(Me.mnuEdit_Redo, Janus.Windows.UI.CommandBars.UICommand).Enabled = IIf(DirectCast(sender, TXTextControl.TextControl).CanRedo, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                CType(Me.mnuEdit_Undo, Janus.Windows.UI.CommandBars.UICommand).Enabled = IIf(DirectCast(sender, TXTextControl.TextControl).CanUndo, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                CType(Me.mnuEdit_Insert, Janus.Windows.UI.CommandBars.UICommand).Enabled = IIf(DirectCast(sender, TXTextControl.TextControl).TextFields.CanAdd, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
                UiContextMenuEdit.Show(sender, ptLocation)
            End If
        Catch ex As Exception
            LogError.Write(ex, "textControl1_MouseDown")
        End Try
    End Sub

    Private Sub TextControl1_TextFieldChanged(ByVal sender As Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldChanged
        Try
            ' Uses Or, so losing either bracket is enough to remove the field. For example,
            ' deleting ">" from "<City>" leaves "<City", IndexOf(">") returns -1, and the field is
            ' removed.
            If e.TextField.Text.IndexOf(">") = -1 Or e.TextField.Text.IndexOf("<") = -1 Then
                Dim [Rem] As TXTextControl.TextField = e.TextField
                If Not [Rem] Is Nothing Then
                    TextControl1.TextFields.Remove([Rem])
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "TextControl1_TextFieldChanged")
        End Try
    End Sub

#Region "Toolbar"

    Private Sub mnuEdit_Copy_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Copy.Click
        Me.TextControl1.Copy()

    End Sub
    Private Sub mnuEdit_Cut_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Cut.Click
        Me.TextControl1.Cut()

    End Sub
    Private Sub mnuEdit_Paste_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Paste.Click
        Me.TextControl1.Paste()
    End Sub
    Private Sub mnuEdit_undo_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Undo.Click
        Me.TextControl1.Undo()
    End Sub
    Private Sub mnuEdit_redo_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Redo.Click
        Me.TextControl1.Redo()
    End Sub
    Private Sub mnuEdit_Insert_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEdit_Insert.Click

    End Sub
    ''' <summary>
    ''' FieldText is wrapped in angle brackets for display, which keeps the field within the rule in
    ''' TextControl1_TextFieldChanged. FieldName is stored unchanged as the field's Name, which
    ''' TextControl1_TextFieldClicked later shows. When CanAdd is False, nothing is inserted and the
    ''' user is told the cursor may be inside an existing field.
    ''' </summary>
    Public Sub InsertField(ByVal FieldText As String, ByVal FieldName As String)
        Try
            Dim Act_DataField As New TXTextControl.TextField
            Act_DataField.Deleteable = True
            Act_DataField.DoubleClickEvent = True
            Act_DataField.DoubledInputPosition = True
            Act_DataField.Editable = True
            Act_DataField.Text = "<" & FieldText & ">"
            Act_DataField.Name = FieldName
            Act_DataField.ShowActivated = True
            If TextControl1.TextFields.CanAdd = True Then
                TextControl1.TextFields.Add(Act_DataField)
            Else
                MessageBox.Show("Cannot add the ACT! field at this time." & Chr(13) & Chr(13) & "Please make sure the cursor position is not in an existing <field>.", "Add Field", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Fills the field list each time the form loads.
    ''' </summary>
    Private Sub frmTextEditor_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        TextControl1.Focus()
        PopulateContactFields()
    End Sub

    ''' <summary>
    ''' Items are never cleared, so a second call adds every display name again. Each element is
    ''' converted implicitly to ContactFieldDescriptor; an element of another type throws and is
    ''' logged, leaving a partial list. Setting Sorted after the loop sorts the names already added.
    ''' </summary>
    Public Sub PopulateContactFields()
        Dim FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            Dim myFieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor
            Dim I As Integer
            myFieldDescriptors = HostFramework.Contacts.GetFieldDescriptors
            For I = 0 To myFieldDescriptors.Length - 1
                FieldDescriptor = myFieldDescriptors(I)
                Me.ListBoxFields.Items.Add(FieldDescriptor.DisplayName)
            Next
            ListBoxFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "Verb:Populate_ContactFields")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole text of TextBox1 with the canned string comparison; uiBtnTest_Click
    ''' compiles that text.
    ''' </summary>
    Private Sub UiBtnInsertIFElseString_Click(sender As Object, e As EventArgs) Handles UiBtnInsertIFElseString.Click
        Dim MySB As System.Text.StringBuilder = GenerateCannedRoutineString()
        Me.TextBox1.Text = MySB.ToString
    End Sub

    Private Sub UiBtnInsertIFElseDate_Click(sender As Object, e As EventArgs) Handles UiBtnInsertIFElseDate.Click
        Dim MySB As System.Text.StringBuilder = GenerateCannedRoutineDate()
        Me.TextBox1.Text = MySB.ToString
    End Sub
    ''' <summary>
    ''' Chr(34) puts double quotes into the generated source. The snippet parses a fixed date string
    ''' and returns a quoted literal on either branch. The empty Catch makes the function return
    ''' Nothing if building fails.
    ''' </summary>
    Private Function GenerateCannedRoutineDate() As System.Text.StringBuilder
        Try
            Dim MyStringBuilder As New System.Text.StringBuilder
            Dim DateValue As String = "July 30, 2010"

            MyStringBuilder.Append("If Date.Parse(" & Chr(34) & DateValue & Chr(34) & ") < System.DateTime.Now() Then " & vbCrLf)
            MyStringBuilder.Append(" Return " & Chr(34) & "System.DateTime.Now()" & Chr(34) & " " & vbCrLf)
            MyStringBuilder.Append("Else " & vbCrLf)
            MyStringBuilder.Append(" Return " & Chr(34) & "FIELD_C" & Chr(34) & " " & vbCrLf)
            MyStringBuilder.Append("End If " & vbCrLf)

            Return MyStringBuilder
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Builds a five-line If/Else snippet comparing FIELD_A with FIELD_B and returning the quoted
    ''' strings "TRUE" or "FALSE". The empty Catch returns Nothing on failure.
    ''' </summary>
    Private Function GenerateCannedRoutineString() As System.Text.StringBuilder
        Try
            Dim MyStringBuilder As New System.Text.StringBuilder
            MyStringBuilder.Append("If FIELD_A <> FIELD_B Then " & vbCrLf)
            MyStringBuilder.Append(" Return " & Chr(34) & "TRUE" & Chr(34) & " " & vbCrLf)
            MyStringBuilder.Append("Else " & vbCrLf)
            MyStringBuilder.Append(" Return " & Chr(34) & "FALSE" & Chr(34) & " " & vbCrLf)
            MyStringBuilder.Append("End If " & vbCrLf)

            Return MyStringBuilder
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Compiles and runs whatever TextBox1 holds, passing the host objects and this form; FindForm
    ''' called on a Form returns the form itself. The result is concatenated into the message, so
    ''' Nothing shows as an empty value.
    ''' </summary>
    Private Sub uiBtnTest_Click(sender As Object, e As EventArgs) Handles uiBtnTest.Click
        Dim cdv As New Gallanex.Common.Utilities.CompilerDynamicVB(HostApplication, HostFramework)
        Dim m_ReturnValue As Object = cdv.CompileAndRunCode(Me.TextBox1.Text, Me.FindForm())
        MsgBox("Function returned the value: " & m_ReturnValue)
    End Sub

    Private Sub ListBoxFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxFields.SelectedIndexChanged

    End Sub

End Class
