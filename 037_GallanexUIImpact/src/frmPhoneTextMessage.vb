' frmPhoneTextMessage, which the contact menu's "Send Text Message..." opens (ContactUIManager) and no
' folder holds: written from its caller in its plainest working form. It shows the contact and the
' number of the phone field the menu was opened from; Send records the message as a history of the
' contact and hands it to the program this machine has for "sms:" links, where there is one.
Imports Act.Framework.Contacts
Imports Act.Framework.Histories

Public Class frmPhoneTextMessage

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private cContact As Contact

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal PhoneNumber As Object, ByVal Contact As Contact)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.cContact = Contact
        If PhoneNumber IsNot Nothing Then txtPhone.Text = PhoneNumber.ToString
        If Contact IsNot Nothing Then lblContact.Text = Contact.FullName
    End Sub

    Private Sub txtMessage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMessage.TextChanged
        lblCount.Text = txtMessage.TextLength.ToString & " characters"
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If txtPhone.Text.Trim = String.Empty OrElse txtMessage.Text.Trim = String.Empty Then
            MessageBox.Show("Enter a phone number and a message.", "Send Text Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim hist As History = HostFramework.Histories.CreateHistory(cContact, Guid.Empty, New HistoryType(SystemHistoryType.General), False, DateTime.Now, DateTime.Now, "Text message to " & txtPhone.Text.Trim, txtMessage.Text)
            hist.Update()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmPhoneTextMessage:RecordHistory")
        End Try
        Try
            Process.Start("sms:" & txtPhone.Text.Trim & "?body=" & Uri.EscapeDataString(txtMessage.Text))
        Catch ex As Exception
            MessageBox.Show("The message was recorded in the contact's history, but no program on this computer sends text messages.", "Send Text Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
