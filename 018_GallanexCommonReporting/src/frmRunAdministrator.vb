' Holds a dialog for email delivery settings, exposing each setting as a property that reads from
' or writes to its control. Setters put in default text when given an empty string, and the
' server, user name and password properties work in encrypted form while the text boxes hold plain
' text. The two radio buttons choose between Outlook and SMTP and turn the SMTP detail panel on or
' off. A test button sends a message straight from the current box contents through
' Report.SendReportEmailviaSMTP.
Imports Gallanex.Common.Utilities

Public Class frmRunAdministrator

#Region "Declarations"

    ''' <summary>
    ''' SMTP is reported only when its radio button is checked; every other state reads as Outlook.
    ''' </summary>
    Public Property EmailClient() As ExportOptions.EmailClient
        Get
            If radEmailSendUsingSMTP.Checked Then
                Return ExportOptions.EmailClient.SMTP
            Else : Return ExportOptions.EmailClient.OutLook
            End If

        End Get
        Set(ByVal Value As ExportOptions.EmailClient)
            Try
                ' Any value other than Outlook selects the SMTP radio button.
                If Value = ExportOptions.EmailClient.OutLook Then
                    radEmailSendUsingOutlook.Checked = True
                Else : radEmailSendUsingSMTP.Checked = True
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property EmailAddress() As String
        Get
            Return txtEmailAddress.Text
        End Get
        Set(ByVal Value As String)
            ' In Visual Basic a Nothing string compares equal to String.Empty, so a null value
            ' also gets the placeholder address.
            If Value = String.Empty Then
                txtEmailAddress.Text = "Your@email.com"
            Else : txtEmailAddress.Text = Value
            End If
        End Set
    End Property

    Public Property EmailSubject() As String
        Get
            Return txtEmailSubject.Text
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                txtEmailSubject.Text = "Impact Auto Error"
            Else : txtEmailSubject.Text = Value
            End If
        End Set
    End Property

    Public Property FromAddress() As String
        Get
            Return txtFromAddress.Text
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                txtFromAddress.Text = "DoNotReply@email.com"
            Else : txtFromAddress.Text = Value
            End If
        End Set
    End Property

    Public Property SMTPPort() As String
        Get
            Return txtSMTPPort.Text
        End Get
        Set(ByVal Value As String)
            ' An empty or null port falls back to "25", so the box never stays blank after being
            ' set.
            If Value <> String.Empty Then
                txtSMTPPort.Text = Value
            Else : txtSMTPPort.Text = "25"
            End If
        End Set
    End Property

    Public Property EnableSSL() As Boolean
        Get
            Dim rtnValue As Boolean
            rtnValue = chkEnableSsl.Checked
            Return rtnValue
        End Get
        Set(ByVal Value As Boolean)
            chkEnableSsl.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter encrypts the plain text in the box and the setter decrypts its input, so a value
    ''' read here can be written back unchanged.
    ''' </summary>
    Public Property SMTPClient() As String
        Get
            Return Security.Encrypt(txtSMTPClient.Text)
        End Get
        Set(ByVal Value As String)
            ' An empty value leaves the current box text alone instead of clearing it.
            If Value <> String.Empty Then
                txtSMTPClient.Text = Security.Decrypt(Value)
            End If
        End Set
    End Property

    Public Property SMTPUserName() As String
        Get
            Return Security.Encrypt(txtSMTPUserName.Text)
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                txtSMTPUserName.Text = Security.Decrypt(Value)
            End If
        End Set
    End Property

    Public Property SMTPPassword() As String
        Get
            Return Security.Encrypt(txtSMTPPassword.Text)
        End Get
        Set(ByVal Value As String)
            If Value <> String.Empty Then
                txtSMTPPassword.Text = Security.Decrypt(Value)
                ' The confirmation box gets the same decrypted password, so the two boxes match
                ' after loading.
                txtSMTPPasswordConfirm.Text = Security.Decrypt(Value)
            End If
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#End Region

#Region "Events"

    Private Sub radEmailSendUsingOutlook_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radEmailSendUsingOutlook.CheckedChanged
        pnlEmailInfo.Enabled = Not radEmailSendUsingOutlook.Checked
    End Sub

    Private Sub radEmailSendUsingSMTP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radEmailSendUsingSMTP.CheckedChanged
        ' Unlike the Outlook handler, this one also sets the test button, enabling it only while
        ' Outlook is not chosen.
        pnlEmailInfo.Enabled = Not radEmailSendUsingOutlook.Checked
        uiBtnTestEmail.Enabled = Not radEmailSendUsingOutlook.Checked
    End Sub

    Private Sub uiBtnTestEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnTestEmail.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim logFile As New ReportLogFile("", True, True)
        ' The plain text box values are passed here, not the encrypted property values, because
        ' the message is sent immediately. A success message appears only when the send returns
        ' True.
        If Report.SendReportEmailviaSMTP(logFile, "", String.Empty, String.Empty, String.Empty, "Test email from Impact Report Designer", "This is a test email from Impact Report Designer", "This is a test email from Impact Report Designer", True, txtFromAddress.Text, String.Empty, txtSMTPClient.Text, txtSMTPPort.Text, txtSMTPUserName.Text, txtSMTPPassword.Text, True, txtEmailAddress.Text, chkEnableSsl.Checked) Then
            ' The cursor is reset before the message box opens, so the box is not shown under a
            ' wait cursor.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MessageBox.Show("Test complete. Email sent to:" & txtEmailAddress.Text & ".", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        ' This reset runs whether or not the send succeeded.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub uibtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

#End Region

End Class
