''' <summary>
''' Asks for a file name and, on Save, checks for an existing file built from the stored folder, the
''' trimmed name and the extension, deleting it only if the user agrees to replace it; the dialog
''' then closes with OK and the caller reads the name through GetFileName.
''' </summary>
Public Class frmNewFileName
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private PreferencesEntity As Classes.Preferences_View
    Private mFilePath As String = String.Empty
    Private mFileExtendion As String = String.Empty

    Public Sub New(ByVal cPreferencesEntity As Classes.Preferences_View, ByVal filePath As String, ByVal fileExtendion As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.PreferencesEntity = cPreferencesEntity
        Me.mFilePath = filePath
        Me.mFileExtendion = fileExtendion

        ' Add any initialization after the InitializeComponent() call.
        Me.txtLayoutName.Focus()

    End Sub

    Public ReadOnly Property GetFileName() As String
        Get
            GetFileName = Me.txtLayoutName.Text
        End Get
    End Property

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click

        ' Only an exactly empty box is stopped here; a name of spaces gets through.
        If Me.txtLayoutName.Text = String.Empty Then
            MessageBox.Show("Please enter a name", "Save Layout", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Plain concatenation, so mFilePath must end in a separator and the extension carry its
        ' dot, e.g. "…\" & "Main" & ".xml".
        If (System.IO.File.Exists(Me.mFilePath & Me.txtLayoutName.Text.Trim & Me.mFileExtendion) = True) Then
            If (MessageBox.Show("Layout already exists." & vbNewLine & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes) Then
                Return
            Else
                ' The old file is gone before OK returns, so the caller only writes the new one.
                System.IO.File.Delete(Me.mFilePath & Me.txtLayoutName.Text.Trim & Me.mFileExtendion)
            End If
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtLayoutName_TextChanged() Handles txtLayoutName.TextChanged
        ' Save is enabled only while the box holds at least one character.
        Me.uiBtnSave.Enabled = Me.txtLayoutName.Text.Length > 0
    End Sub
End Class
