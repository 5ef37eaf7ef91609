' Shows a text field's four flags, name and text in check boxes and text boxes, and writes edits
' back to that same field object. The constructor stores the field, the Load event copies it into
' the controls, and the OK button copies the controls back. The Remove button's enabled state
' follows the Deleteable setting.
Option Explicit On
Option Strict On

Public Class frmFieldInformation

#Region "Private Data Member"

    Private _TextField As TXTextControl.TextField

#End Region

#Region "Public Properties"

    Public Property cTextField() As TXTextControl.TextField
        Get
            Return _TextField
        End Get
        Set(ByVal value As TXTextControl.TextField)
            _TextField = value
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New(ByVal TextField As TXTextControl.TextField)

        InitializeComponent()

        ' Must be set before Load fires, because LoadTextField reads the field and would fail on
        ' Nothing.
        cTextField = TextField

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub frmFieldInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadTextField()
    End Sub

#End Region

#Region "Methods"

    Public Sub LoadTextField()

        chkDeleteable.Checked = cTextField.Deleteable
        chkDoubledInputPosition.Checked = cTextField.DoubledInputPosition
        chkEditable.Checked = cTextField.Editable
        chkShowActivated.Checked = cTextField.ShowActivated

        txtName.Text = cTextField.Name
        txtText.Text = cTextField.Text
        ' Set directly because assigning Checked above raises CheckedChanged only when the value
        ' actually changes.
        btnRemove.Enabled = cTextField.Deleteable

    End Sub

    Public Sub SaveTextField()

        ' Edits reach the field only when this runs, as from OK; otherwise the field is left
        ' unchanged.
        cTextField.Deleteable = chkDeleteable.Checked
        cTextField.DoubledInputPosition = chkDoubledInputPosition.Checked
        cTextField.Editable = chkEditable.Checked
        cTextField.ShowActivated = chkShowActivated.Checked
        cTextField.Name = txtName.Text
        cTextField.Text = txtText.Text

    End Sub

#Region "Control Events"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveTextField()
    End Sub

    Private Sub chkDeleteable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeleteable.CheckedChanged
        btnRemove.Enabled = chkDeleteable.Checked
    End Sub

#End Region

#End Region

End Class
