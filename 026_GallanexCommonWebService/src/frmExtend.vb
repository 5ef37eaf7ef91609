''' <summary>
''' Form for requesting a trial extension. The constructor keeps the registration object and puts
''' the installation code in a text box. Clicking the link builds an HTML message body from that
''' code, the first registration row and the product add-on values, then pauses, hides the form,
''' shows a notice and closes it. Any exception along this path is logged, not rethrown.
''' </summary>
Friend Class frmExtend
    ''' <summary>
    ''' Kept from the constructor so the click handler can read the contact row and product values.
    ''' </summary>
    Private Registration As Registration
    Public Sub New(ByVal Registration As Registration, ByVal InstallIDCode As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Registration = Registration
        ' The handler reads the code back from this box, so whatever it holds at click time goes
        ' into the message.
        txtActivationCode.Text = InstallIDCode
    End Sub

    Private Sub lnkRequest_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRequest.LinkClicked
        Try
            ' The wait cursor stays up while the body is built and through the pause below, until
            ' it is reset to the default.
            Cursor.Current = Cursors.WaitCursor

            Dim emailTo As String = "sales@vendor.example"
            Dim emailSubject As String = "Impact trial extension request"

            ' Lines end in br tags rather than line breaks, so the body is meant to be read as
            ' HTML.
            Dim emailBody As String = "Gallanex Support;<br />"
            emailBody = emailBody & "<br />"
            emailBody = emailBody & "Please send me an extension code for my Impact trial. <br />"
            emailBody = emailBody & "My current installation code is: <b>" & txtActivationCode.Text & " </b> <br />"
            emailBody = emailBody & "<br />"
            emailBody = emailBody & "<br />"
            emailBody = emailBody & "My contact info is:<br />"
            ' Every contact field comes from Rows(0). An empty table throws here, the catch logs
            ' it, and the form stays open.
            emailBody = emailBody & "first      :" & Registration.RegTable.Rows(0)(Registration.RegTable.firstnameColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "last       :" & Registration.RegTable.Rows(0)(Registration.RegTable.lastnameColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "email      :" & Registration.RegTable.Rows(0)(Registration.RegTable.EmailColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "company    :" & Registration.RegTable.Rows(0)(Registration.RegTable.CompanyColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "phone      :" & Registration.RegTable.Rows(0)(Registration.RegTable.PhoneColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "address    :" & Registration.RegTable.Rows(0)(Registration.RegTable.AddressColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "city       :" & Registration.RegTable.Rows(0)(Registration.RegTable.CityColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "state      :" & Registration.RegTable.Rows(0)(Registration.RegTable.StateColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "postal     :" & Registration.RegTable.Rows(0)(Registration.RegTable.PostalCodeColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "country    :" & Registration.RegTable.Rows(0)(Registration.RegTable.CountryColumn.ColumnName).ToString & "<br />"
            emailBody = emailBody & "<br />"
            emailBody = emailBody & "<br />"
            ' Calling ToString on an add-on value that is Nothing throws and ends in the catch
            ' below.
            emailBody = emailBody & "version    :" & Registration.ProductVersionAddon.ToString & "<br />"
            emailBody = emailBody & "title       :" & Registration.ProductTitleAddon.ToString & "<br />"
            emailBody = emailBody & "mode       :" & Registration.PluginMode.ToString & "<br />"
            emailBody = emailBody & "<br />"
            emailBody = emailBody & "Thanks,<br />"
            emailBody = emailBody & Registration.RegTable.Rows(0)(Registration.RegTable.ContactColumn.ColumnName).ToString & "<br />"
            ' Blocks the UI thread for five seconds, so the form does not respond during that
            ' time.
            System.Threading.Thread.Sleep(5000)

            ' restore current cursor
            Cursor.Current = Cursors.Default
            ' Hides the form so only the modal notice shows. Close then runs after the user clicks
            ' OK.
            Me.Visible = False

            MessageBox.Show("Please complete the request by sending the drafted email." & ControlChars.Cr & ControlChars.Cr & "Extension requests are processed in 1-2 business days. ", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            ' The log entry is tagged with the handler name, and the user sees no error message.
            LogError.Write(ex, "lnkRequest_LinkClicked")
        End Try
    End Sub
End Class
