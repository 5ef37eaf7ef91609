''' <summary>
''' Serial number entry: activates (registers) a serial number on this machine through the
''' registration service, or removes it again. The dialog returns OK only when the service took the
''' serial (Registration.RegisterSerialNumber / UnRegisterSerialNumber returned True); otherwise it
''' stays open so that the user can correct the entry or cancel.
''' </summary>
Public Class frmKeyActivate
    Inherits System.Windows.Forms.Form

    Private ReadOnly Registration As Registration
    Private ReadOnly Registering As Boolean

    Friend WithEvents txtEmail As New TextBox
    Friend WithEvents txtContact As New TextBox
    Friend WithEvents txtSerialNumber As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New(ByVal Email As String, ByVal Contact As String, ByVal Registration As Registration, ByVal Activate As Boolean, ByVal SerialNumber As String)
        Me.Registration = Registration
        Me.Registering = Activate
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(420, 170)
        Me.Text = If(Activate, "Activate ", "Remove ") & Registration.ProductNameAddon
        txtEmail.Name = "txtEmail"
        txtContact.Name = "txtContact"
        txtSerialNumber.Name = "txtSerialNumber"
        btnOK.Name = "btnOK"
        btnCancel.Name = "btnCancel"
        AddRow("Email:", txtEmail, 12)
        AddRow("Contact:", txtContact, 44)
        AddRow("Serial number:", txtSerialNumber, 76)
        txtSerialNumber.CharacterCasing = CharacterCasing.Upper
        txtEmail.Text = Email
        txtContact.Text = Contact
        ' A serial number that is already registered can only be removed, not changed.
        If Not Activate AndAlso (SerialNumber Is Nothing OrElse SerialNumber = String.Empty) Then
            SerialNumber = Registration.RegTable.Rows(0).Item("SerialNumber").ToString
            txtSerialNumber.ReadOnly = True
        End If
        txtSerialNumber.Text = SerialNumber
        btnOK.Text = If(Activate, "Activate", "Remove")
        btnOK.SetBounds(224, 124, 90, 28)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(320, 124, 90, 28)
        Me.Controls.Add(btnOK)
        Me.Controls.Add(btnCancel)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub AddRow(ByVal Caption As String, ByVal Box As TextBox, ByVal Top As Integer)
        Dim Label As New Label
        Label.Text = Caption
        Label.SetBounds(12, Top + 3, 100, 20)
        Box.SetBounds(116, Top, 292, 22)
        Me.Controls.Add(Label)
        Me.Controls.Add(Box)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim Email As String = txtEmail.Text.Trim
        Dim Contact As String = txtContact.Text.Trim
        Dim SerialNumber As String = txtSerialNumber.Text.Trim
        If Email = String.Empty Or Contact = String.Empty Or SerialNumber = String.Empty Then
            MessageBox.Show("Please enter the email, the contact and the serial number.", Registration.ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim Done As Boolean
        If Registering Then
            Done = Registration.RegisterSerialNumber(Contact, Email, SerialNumber)
        Else
            Done = Registration.UnRegisterSerialNumber(Contact, Email, SerialNumber)
        End If
        Cursor.Current = Cursors.Default
        If Done Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
