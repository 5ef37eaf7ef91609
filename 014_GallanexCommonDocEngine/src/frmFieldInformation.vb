' A dialog that edits one TXTextControl TextField: the constructor stores the field, Load copies
' its flags, name and text into the controls, and OK writes them back through SaveTextField. Until
' SaveTextField runs, edits stay in the controls only. The Remove button follows the Deleteable
' flag, first from the field, then from the checkbox.
Imports TXTextControl
Public Class frmFieldInformation
    Private _TextField As TextField

    Public Property cTextField() As TextField
        Get
            Return _TextField
        End Get
        Set(ByVal value As TextField)
            _TextField = value
        End Set
    End Property

    Public Sub New(ByVal TextField As TextField)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cTextField = TextField
    End Sub

    Private Sub frmFieldInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadTextField()
    End Sub

    Public Sub LoadTextField()
        ' cTextField must be set before this runs; the constructor sets it before Load can fire.
        chkDeleteable.Checked = cTextField.Deleteable
        chkDoubledInputPosition.Checked = cTextField.DoubledInputPosition
        chkEditable.Checked = cTextField.Editable
        chkShowActivated.Checked = cTextField.ShowActivated
        txtName.Text = cTextField.Name
        txtText.Text = cTextField.Text
        btnRemove.Enabled = cTextField.Deleteable
    End Sub

    Public Sub SaveTextField()
        cTextField.Deleteable = chkDeleteable.Checked
        cTextField.DoubledInputPosition = chkDoubledInputPosition.Checked
        cTextField.Editable = chkEditable.Checked
        cTextField.ShowActivated = chkShowActivated.Checked
        cTextField.Name = txtName.Text
        cTextField.Text = txtText.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveTextField()
    End Sub

    Private Sub chkDeleteable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeleteable.CheckedChanged
        ' This follows the unsaved checkbox, not the field, so Remove reflects the pending choice.
        btnRemove.Enabled = chkDeleteable.Checked
    End Sub

End Class
