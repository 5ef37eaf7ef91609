''' <summary>
''' A dialog that takes a table name, prefilled by its caller, and accepts it only when it passes a
''' chain of checks run on Save. The checks run in a fixed order: length, reserved words, banned
''' words and prefixes, spaces, blank, and last a lookup through the stored framework for an
''' existing table of that name. The first failing check shows a warning and leaves the form open.
''' Only a name that clears every check sets DialogResult to OK, after which the caller can read
''' NewTableName.
''' </summary>
Public Class frmNewTableName
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Kept from the constructor only for the duplicate-name lookup at the end of the Save checks.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Returns the text as typed; names with spaces are refused on Save, so an accepted name has
    ''' none at either end.
    ''' </summary>
    ReadOnly Property NewTableName() As String
        Get
            ' No trimming or case change is applied, so the caller gets exactly the text that
            ' passed validation.
            Return txtDisplayName.Text
        End Get
    End Property

    Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal tempTableName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework

        ' The suggested name is only prefilled; it gets the same checks as a typed name when Save
        ' is clicked.
        txtDisplayName.Text = tempTableName

    End Sub

    ''' <summary>
    ''' Each branch exits at once, so only the first failing rule is reported even when a name
    ''' breaks several.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click

        ' The accepting steps sit after the Try, so the dialog closes with OK only when no branch
        ' exited and nothing threw.
        Try

            ' Names of up to 24 characters pass, and a 25-character name is refused. Later checks
            ' compare upper-cased text, so they ignore case.
            If txtDisplayName.Text.Length > 24 Then
                MessageBox.Show("Table name is too long. Tables names must be less then 25 characters..", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper = "CASE" Then
                ' The reserved words match only the whole name: "case" is refused here, but
                ' "Cases" passes this check.
                MessageBox.Show("Invalid table name. Cannot use 'CASE' as a table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper = "UNION" Then
                MessageBox.Show("Invalid table name. Cannot use 'UNION' as a table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper = "WHERE" Then
                MessageBox.Show("Invalid table name. Cannot use 'WHERE' as a table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper = "SELECT" Then
                MessageBox.Show("Invalid table name. Cannot use 'SELECT' as a table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper = "FROM" Then
                MessageBox.Show("Invalid table name. Cannot use 'FROM' as a table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.Contains("GALLANEX_") Then
                MessageBox.Show("Invalid table name. Please remove 'Gallanex_' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.StartsWith("Notes".ToUpper) Then
                ' Notes is tested before Note because Note is a prefix of Notes; if they were
                ' swapped, "NotesX" would get the Note message. These two and History match only
                ' at the start, so "MyNotes" passes them. The words below are refused anywhere in
                ' the name, so "MyActivity" fails.
                MessageBox.Show("Invalid table name. Please remove 'Notes' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.StartsWith("Note".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Note' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.StartsWith("History".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'History' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.Contains("Activity".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Activity' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.Contains("Opportunity".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Opportunity' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.Contains("Document".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Document' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.Contains("Documents".ToUpper) Then
                MessageBox.Show("Invalid table name. Please remove 'Documents' from the table name.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text.ToUpper.Contains(" ") Then
                MessageBox.Show("ACT! does not support spaces in the table name." & ControlChars.Cr & ControlChars.Cr & "Please rename your table without spaces.                                                              ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf txtDisplayName.Text = String.Empty Or txtDisplayName.Text.ToUpper = "(BLANK)" Then
                ' An empty name passes every earlier test, because it contains nothing and matches
                ' no word, so it lands here. "(blank)" in any case is refused too. Focus returns
                ' to the box so the user can retype.
                MessageBox.Show("Table name can not be blank!                                     " & ControlChars.Cr & ControlChars.Cr & "Please enter a name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtDisplayName.Focus()
                Exit Sub
            ElseIf Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, txtDisplayName.Text) IsNot Nothing Then
                ' Reached only after every text check passes, so the framework lookup runs only
                ' for names that already look valid. The text is passed as typed.
                MessageBox.Show("A table named '" & txtDisplayName.Text & "' already exist!                      " & ControlChars.Cr & ControlChars.Cr & "Please enter a different name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtDisplayName.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            ' A failure in any check, including the lookup, is logged under the handler name, and
            ' the form stays open with no result set.
            Utilities.LogError.Write(ex, "uiBtnSave_Click")
            Exit Sub
        End Try

        ' Setting DialogResult before Close tells a ShowDialog caller that the name was accepted.
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
