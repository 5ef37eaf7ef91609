' Collects the settings for automated email: which email fields of the current record type to send
' to, whether to include the record manager or hand-entered To/Cc/Bcc addresses, a send limit, and
' the sender account, either Outlook or SMTP with server, port, credentials and SSL. The
' constructor fills the field checklist from the host framework's field descriptors for the given
' table, then selects the first email client. The caller reads and writes every setting through
' string properties: flags travel as "TRUE"/"FALSE", checked fields as a semicolon list, and the
' SMTP server, user name and password as encrypted text. OK validates the inputs and closes with
' DialogResult.OK only when they pass.
Imports Act.Framework
Imports Act.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities

Public Class frmAutomationEmail
    Private HostFramework As ActFramework
    Private HostApplication As ActApplication
    ''' <summary>
    ''' Chooses which descriptor set PopulateFields reads; any table other than the four handled
    ''' cases falls back to the Contacts fields.
    ''' </summary>
    Private ACTDatabasesTypes As ACTData.ACTTableName
    Private Entityname As String
    ''' <summary>
    ''' Source of the "Auto"-prefixed keys that btnUseLast_Click_1 loads back into the sender
    ''' account fields.
    ''' </summary>
    Private Preferences As Preferences_Impact

    Private DataRow As DataRow

    Public Property AutoSendCount As String
        Get
            Return numAutoSendCount.Text
        End Get
        Set(ByVal Value As String)
            ' An empty value falls back to a limit of 200. Any other text is written as-is, even
            ' non-numeric text, and is only checked when OK is pressed.
            If Not Value = String.Empty Then
                numAutoSendCount.Text = Value
            Else
                numAutoSendCount.Text = 200
            End If
        End Set
    End Property

    Public Property SendEmailFlds As String
        Get
            Dim sTemp As String = ""
            For Each item As ImageListBoxItem In chklstEmailFlds.CheckedItems
                ' Joins the Value of each checked item with ";". For example, checked items
                ' "Email" and "Alt Email" give "Email;Alt Email", and no checked items give "".
                sTemp = sTemp + IIf(sTemp = "", "", ";") + item.Value
            Next
            Return sTemp
        End Get
        Set(ByVal Value As String)
            ' Checks only items whose Value exactly matches a segment, and ignores empty segments
            ' such as those from "a;;b". It never unchecks anything, so the list must already be
            ' filled by PopulateFields and calls add to earlier checks.
            Dim StrArray() As String = Value.Split(";"c)
            For Each s As String In StrArray
                If Not s = "" Then
                    For index As Integer = 0 To chklstEmailFlds.Items.Count - 1
                        If s.Equals(chklstEmailFlds.Items(index).Value.ToString()) Then
                            chklstEmailFlds.SetItemChecked(index, True)
                        End If
                    Next
                End If
            Next
        End Set
    End Property

    Public Property SendToRecordManager As String
        Get
            ' Boolean.ToString gives "True"/"False", which is upper-cased to match the setter's
            ' case-sensitive "TRUE" test. A stored "true" would therefore uncheck the box.
            Return chkRecordManager.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkRecordManager.Checked = True
            Else
                chkRecordManager.Checked = False
            End If
        End Set
    End Property

    Public Property SendToManual As String
        Get
            Return chkManual.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkManual.Checked = True
            Else
                chkManual.Checked = False
            End If
        End Set
    End Property

    Public Property EmailTo As String
        Get
            Return txtTo.Text
        End Get
        Set(ByVal Value As String)
            txtTo.Text = Value
        End Set
    End Property

    Public Property Emailcc As String
        Get
            Return txtCC.Text
        End Get
        Set(ByVal Value As String)
            txtCC.Text = Value
        End Set
    End Property

    Public Property Emailbcc As String
        Get
            Return txtBCC.Text
        End Get
        Set(ByVal Value As String)
            txtBCC.Text = Value
        End Set
    End Property


    Public Property SMTPEmailClient As String
        Get
            ' Any selected item other than "SMTP" reads back as "OUTLOOK".
            If cboEmailClient.SelectedItem.Value = "SMTP" Then
                Return "SMTP"
            Else
                Return "OUTLOOK"
            End If
        End Get
        Set(ByVal Value As String)
            ' Maps by position, so the combo's items must be ordered Outlook then SMTP. Unknown
            ' values pick index 0, and errors from setting the index are swallowed. Changing the
            ' index fires cboEmailClient_SelectedIndexChanged, which updates the panels.
            Try
                If Value = "OUTLOOK" Then
                    cboEmailClient.SelectedIndex = 0
                ElseIf Value = "SMTP" Then
                    cboEmailClient.SelectedIndex = 1
                Else
                    cboEmailClient.SelectedIndex = 0
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property


    Public Property SMTPEmailAddress As String
        Get
            Return txtSMTPEmailAddress.Text
        End Get
        Set(ByVal Value As String)
            ' An empty value is replaced by a placeholder address, so the test-send recipient box
            ' is never blank after loading.
            If Value = String.Empty Then
                txtSMTPEmailAddress.Text = "Your@email.com"
            Else
                txtSMTPEmailAddress.Text = Value
            End If
        End Set
    End Property

    Public Property SMTPFromAddress As String
        Get
            Return txtSMTPFromAddress.Text
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                txtSMTPFromAddress.Text = "DoNotReply@email.com"
            Else
                txtSMTPFromAddress.Text = Value
            End If
        End Set
    End Property

    Public Property SMTPPort As String
        Get
            Return txtSMTPPort.Text
        End Get
        Set(ByVal Value As String)
            If Not Value = String.Empty Then
                txtSMTPPort.Text = Value
            Else
                ' An empty port becomes "25".
                txtSMTPPort.Text = "25"
            End If
        End Set
    End Property

    Public Property SMTPEnableSSL As String
        Get
            Return chkSMTPEnableSsl.Checked.ToString.ToUpper
        End Get
        Set(ByVal Value As String)
            If Value = "TRUE" Then
                chkSMTPEnableSsl.Checked = True
            Else
                chkSMTPEnableSsl.Checked = False
            End If
        End Set
    End Property

    Public Property SMTPClient As String
        Get
            ' The getter encrypts the box text and the setter decrypts, so stored preferences hold
            ' ciphertext. Unlike the port and address setters, an empty value leaves the current
            ' text unchanged instead of substituting a default.
            Return Security.Encrypt(txtSMTPClient.Text)
        End Get
        Set(ByVal Value As String)
            If Not Value = String.Empty Then
                txtSMTPClient.Text = Security.Decrypt(Value)
            End If
        End Set
    End Property

    Public Property SMTPUserName As String
        Get
            Return Security.Encrypt(txtSMTPUserName.Text)
        End Get
        Set(ByVal Value As String)
            If Not Value = String.Empty Then
                txtSMTPUserName.Text = Security.Decrypt(Value)
            End If
        End Set
    End Property

    Public Property SMTPPassword As String
        Get
            Return Security.Encrypt(txtSMTPPassword.Text)
        End Get
        Set(ByVal Value As String)
            If Not Value = String.Empty Then
                txtSMTPPassword.Text = Security.Decrypt(Value)
            End If
        End Set
    End Property


    ''' <summary>
    ''' InitializeComponent must run first so the controls exist. PopulateFields also runs here,
    ''' before the caller can set SendEmailFlds, because that setter can only check items already in
    ''' the list.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ACTDatabasesTypes As ACTData.ACTTableName, ByVal sEntityname As String, ByVal Preferences As Preferences_Impact, ByVal dataRow As DataRow)
        Me.InitializeComponent()
        Me.HostApplication = CType(HostApplication, ActApplication)
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        Me.Entityname = sEntityname
        Me.Preferences = Preferences
        Me.DataRow = dataRow
        PopulateFields()
        LoadUI()
    End Sub

    Private Sub LoadUI()
        Try
            ' Setting the index raises SelectedIndexChanged, which shows the SMTP panel only when
            ' that item is chosen. An error, for example from an empty combo, is ignored.
            cboEmailClient.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub


    Private Sub PopulateFields()
        Try
            ' The list is cleared first so it holds only the current table's fields. Only fields
            ' of type EmailAddress are added, each with its display name as the item value and
            ' image index 0, so SendEmailFlds stores and matches display names.
            chklstEmailFlds.Items.Clear()
            Select Case ACTDatabasesTypes
                Case ACTData.ACTTableName.Contacts
                    For Each StandardfieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If StandardfieldDescriptor.ACTFieldType = Database.FieldDataType.EmailAddress Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(StandardfieldDescriptor.DisplayName, 0))
                        End If
                    Next
                Case ACTData.ACTTableName.Companies
                    For Each StandardfieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                        If StandardfieldDescriptor.ACTFieldType = Database.FieldDataType.EmailAddress Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(StandardfieldDescriptor.DisplayName, 0))
                        End If
                    Next
                Case ACTData.ACTTableName.Groups
                    For Each StandardfieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                        If StandardfieldDescriptor.ACTFieldType = Database.FieldDataType.EmailAddress Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(StandardfieldDescriptor.DisplayName, 0))
                        End If
                    Next
                Case ACTData.ACTTableName.Opportunities
                    For Each StandardfieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                        If StandardfieldDescriptor.ACTFieldType = Database.FieldDataType.EmailAddress Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(CType(StandardfieldDescriptor.DisplayName, String), 0))
                        End If
                    Next
                ' Same as the Contacts case.
                Case Else
                    For Each StandardfieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        If StandardfieldDescriptor.ACTFieldType = Database.FieldDataType.EmailAddress Then
                            chklstEmailFlds.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(CType(StandardfieldDescriptor.DisplayName, String), 0))
                        End If
                    Next
            End Select
        Catch ex As Exception
            ' Errors are only reported, so after a failure the list may hold just the fields added
            ' so far.
            MessageBox.Show(ex.Message, "frmSelectCustomField:lstFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnTestEmail_Click_1(sender As Object, e As EventArgs) Handles uiBtnTestEmail.Click
        Cursor.Current = Cursors.WaitCursor

        ' The test uses the raw box text, not the encrypted property values, and sends to the SMTP
        ' email address box. The confirmation appears only when SendEmailviaSMTP returns True, and
        ' the cursor is reset on both paths.
        Dim EmailLogFile As New EmailLogFile("", True, True)
        If Email.SendEmailviaSMTP(EmailLogFile, "", String.Empty, String.Empty, String.Empty, "Test email from Impact Automation", "This is a test email from Impact Automation", "This is a test email from Impact Automation", True, txtSMTPFromAddress.Text, String.Empty, txtSMTPClient.Text, txtSMTPPort.Text, txtSMTPUserName.Text, txtSMTPPassword.Text, True, txtSMTPEmailAddress.Text, chkSMTPEnableSsl.Checked) Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("Test complete. Email sent to:" & txtSMTPEmailAddress.Text & ".", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnUseLast_Click_1(sender As Object, e As EventArgs) Handles btnUseLast.Click
        Try
            If MessageBox.Show("Populate the 'Sender Email Account' values using the last saved credentials?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Values go through the property setters, so decryption and empty-value defaults
                ' apply, and the client setter refreshes the panel visibility.
                SMTPEmailClient = Preferences.GetValue("AutoSMTPEmailClient")
                SMTPEmailAddress = Preferences.GetValue("AutoSMTPEmailAddress")
                SMTPFromAddress = Preferences.GetValue("AutoSMTPFromAddress")
                SMTPClient = Preferences.GetValue("AutoSMTPClient")
                SMTPPort = Preferences.GetValue("AutoSMTPPort")
                SMTPUserName = Preferences.GetValue("AutoSMTPUserName")
                SMTPPassword = Preferences.GetValue("AutoSMTPPassword")
                SMTPEnableSSL = Preferences.GetValue("AutoEnableSsl")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub cboEmailClient_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboEmailClient.SelectedIndexChanged
        ' The SMTP panel shows only for the SMTP item. Otherwise the Outlook text is shown, placed
        ' behind other controls in the z-order.
        pnlEmailInfo.Visible = cboEmailClient.SelectedItem.Value = "SMTP"
        pnlEmailInfo.Enabled = True
        txtOutlook.SendToBack()
        txtOutlook.Visible = Not pnlEmailInfo.Visible
    End Sub

    Private Sub chkManual_CheckedChanged(sender As Object, e As EventArgs) Handles chkManual.CheckedChanged
        ' The address boxes are editable only in manual mode. Text typed earlier stays when they
        ' are disabled, and OK still validates it.
        Me.txtTo.Enabled = chkManual.Checked
        Me.txtCC.Enabled = chkManual.Checked
        Me.txtBCC.Enabled = chkManual.Checked
    End Sub


    Private Sub uibtnOK_Click(sender As Object, e As EventArgs) Handles uibtnOK.Click
        ' With manual mode on, at least one of To, Cc or Bcc must be filled before any other check
        ' runs.
        If chkManual.Checked And txtTo.Text = "" And txtCC.Text = "" And txtBCC.Text = "" Then
            MessageBox.Show("You need to enter to 'To:' or 'Cc:' or 'Bcc:' address to continue.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'Validate To, Cc, and Bcc addresses
            If txtTo.Text <> "" Then
                ' Each non-empty box is checked with Computer.ValidEmail using 255 and True. The
                ' first failure shows a message and returns, leaving the dialog open.
                If Computer.ValidEmail(txtTo.Text, 255, True) = False Then
                    MessageBox.Show("To: email is not valid", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If
            If txtCC.Text <> "" Then
                If Computer.ValidEmail(txtCC.Text, 255, True) = False Then
                    MessageBox.Show("CC: email is not valid", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If
            If txtBCC.Text <> "" Then
                If Computer.ValidEmail(txtBCC.Text, 255, True) = False Then
                    MessageBox.Show("Bcc: email is not valid", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If

            ' At least one recipient source must be chosen: a checked field, the record manager,
            ' or manual addresses.
            If chklstEmailFlds.CheckedItems.Count = 0 And chkManual.Checked = False And chkRecordManager.Checked = False Then
                MessageBox.Show("You need to select the desired emails to send.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim iAutoSendCount As Integer
                ' The text passes through Strings.StripNonNumeric before parsing. If the result
                ' doesn't parse as an Integer, the dialog stays open.
                If Not Integer.TryParse(Strings.StripNonNumeric(numAutoSendCount.Text), iAutoSendCount) Then
                    MessageBox.Show("You need to enter a send limit to continue.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                ' Limits above 300 need confirmation: 300 passes silently, 301 asks, and answering
                ' No keeps the dialog open.
                If iAutoSendCount > 300 Then
                    'check if they really want to send all of them
                    If MessageBox.Show("You want to set your limit to " & iAutoSendCount.ToString & "?" & vbCr & vbCr & "Your email account may get shut down for spamming.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                        Return
                    End If
                End If
                ' Setting DialogResult before Close lets the caller see OK and then read the
                ' properties.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens an external guidance page in the default browser through the shell.
        Process.Start("https://www.ftc.gov/business-guidance/resources/can-spam-act-compliance-guide-business")
    End Sub
End Class
