' Lets the user file an Outlook email as an email history on an ACT opportunity. The constructor
' keeps the framework and the late-bound email item, then looks up a contact whose business email
' equals the sender's address and stores it in the shared application state. Load reads that
' contact to choose whether the hosted opportunity list shows only that contact's opportunities or
' all of them. The radio buttons switch between these two views. The attach button saves the mail
' to a temporary .msg file, wraps it as an attachment and records a history linked to the selected
' opportunity.
Imports Act.Framework.Histories
Imports System.IO
Imports Act.Framework

Public Class frmAttachToOpportunity
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Dim MyHostApplication As New CytaRo.MyHostApplication
    Dim ACTFramework As Act.Framework.ActFramework
    Dim UsrViewOpportunityList As Gallanex.Common.Views.UsrViewOpportunityList
    ''' <summary>
    ''' Declared as Object, so SenderEmailAddress, Subject and SaveAs are resolved at run time
    ''' against whatever item the caller passes.
    ''' </summary>
    Dim EmailItem As Object


#End Region

    Public Sub New(ByVal ACTramework As Act.Framework.ActFramework, ByVal EmailItem As Object)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Try
            Me.ACTFramework = ACTramework
            Me.EmailItem = EmailItem
            Me.Text = ACTFramework.CurrentDatabase
            ' A failed lookup is only logged and construction continues, so Load must cope with
            ' CurrentContact being Nothing.
            Me.MyHostApplication.ApplicationState.CurrentContact = Gallanex.Common.Classes.Contacts.GetContactbyCriteria(Me.ACTFramework, "TBL_CONTACT", "BUSINESS_EMAIL", Act.Framework.Lookups.OperatorEnum.EqualTo, Me.EmailItem.SenderEmailAddress)

        Catch ex As Exception
            LogError.Write(ex, "New")
        End Try

    End Sub

    Private Sub frmAttachToOpportunity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.txtEmail.Text = EmailItem.SenderEmailAddress()

            ' With no matching contact there is nothing to filter by, so the list starts in the
            ' all-opportunities mode.
            If Me.MyHostApplication.ApplicationState.CurrentContact Is Nothing Then
                Me.TextBox1.Text = "Contact not found!"
                Me.UsrViewOpportunityList = New Gallanex.Common.Views.UsrViewOpportunityList(MyHostApplication, Me.ACTFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.DURKA_ENTITY_OPPORTUNITIES_ALL, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.GallanexEntityMode)
            Else
                Me.TextBox1.Text = Me.MyHostApplication.ApplicationState.CurrentContact.FullName + ", " + Me.MyHostApplication.ApplicationState.CurrentContact.Company

                Me.UsrViewOpportunityList = New Gallanex.Common.Views.UsrViewOpportunityList(MyHostApplication, ACTFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.DURKA_ENTITY_OPPORTUNITIES_CONTACT, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.GallanexEntityMode)
            End If

            ' The list control is built in Load rather than the designer, so it is docked into the
            ' panel here and brought in front of any designer content.
            Me.pnlViewOpportunityList.Controls.Add(Me.UsrViewOpportunityList)
            Me.UsrViewOpportunityList.Dock = DockStyle.Fill
            Me.UsrViewOpportunityList.BringToFront()

            Me.UsrViewOpportunityList.RefreshOpportunityListPlus()

            If Me.MyHostApplication.ApplicationState.CurrentContact Is Nothing Then
                Me.radShowContact.Checked = False
                Me.radShowAll.Enabled = True
                Me.radShowContact.Enabled = False
                Me.radShowAll.Enabled = False
            End If
            ' The handlers are wired only after the initial radio states are set, so setting
            ' Checked above does not trigger an extra list refresh.
            AddHandler radShowContact.CheckedChanged, AddressOf radShowContact_CheckedChanged
            AddHandler radShowAll.CheckedChanged, AddressOf radShowAll_CheckedChanged

        Catch ex As Exception
            LogError.Write(ex, "frmAttachToOpportunity_Load")
        End Try

    End Sub


    Private Sub radShowContact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' CheckedChanged fires on both the radio turning off and the one turning on; acting
            ' only when checked gives one refresh per switch.
            If Me.radShowContact.Checked Then
                Me.UsrViewOpportunityList.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.DURKA_ENTITY_OPPORTUNITIES_CONTACT
                Me.UsrViewOpportunityList.RefreshOpportunityListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "radShowContact_CheckedChanged")
        End Try

    End Sub

    Private Sub radShowAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If Me.radShowAll.Checked Then
                Me.UsrViewOpportunityList.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.DURKA_ENTITY_OPPORTUNITIES_ALL
                Me.UsrViewOpportunityList.RefreshOpportunityListPlus()
            End If

        Catch ex As Exception
            LogError.Write(ex, "radShowAll_CheckedChanged")
        End Try

    End Sub


    Private Sub uiBtnAttach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAttach.Click
        Try

            ' Without a selection there is no opportunity to build the history's opportunity list
            ' from.
            If Me.UsrViewOpportunityList.CurrentOpportunity Is Nothing Then
                MessageBox.Show("Please select an opportunity from the list.", "Attach opportunity", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim filename As String
            ' The name is fixed, so each attach overwrites the same file in the user's temp
            ' folder.
            filename = Path.GetTempPath() + "GallanexMSG.msg"

            EmailItem.SaveAs(filename, Outlook.OlSaveAsType.olMSG)
            ' The attachment is created from the saved .msg file and uses the email subject as its
            ' display name.
            Dim attach As Act.Framework.SupplementalFiles.Attachment = ACTFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.MAPI, filename, EmailItem.Subject, False)
            ' The history is tied to the chosen opportunity through a one-item list and is dated
            ' now. Its regarding text reads "sender - subject", and both user arguments are the
            ' current user's own record.
            ACTFramework.Histories.CreateHistory(Nothing, Nothing, Nothing, ACTFramework.Opportunities.GetOpportunityAsOpportunityList(Me.UsrViewOpportunityList.CurrentOpportunity), Guid.Empty, New HistoryType(SystemHistoryType.EMail), False, Date.Now, Date.Now, (EmailItem.SenderEmailAddress + " - " + EmailItem.Subject), "Imported from OutLook", attach, ACTFramework.Contacts.GetMyRecord().ID, ACTFramework.Contacts.GetMyRecord().ID)

            If Me.chkMarkAsCompleted.Checked Then
            End If


            ' No is the default button. Answering Yes keeps the form open so the same email can be
            ' attached to another opportunity.
            If System.Windows.Forms.MessageBox.Show("Email attached. Do you want to attach to another opportunity?", "Opportunity Email", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Me.Close()
            End If


        Catch ex As Exception
            LogError.Write(ex, "uiBtnAttach_Click")
            ' Unlike the other handlers, this one also tells the user, because the attach did not
            ' happen.
            MessageBox.Show("The email could not be attached: " & ex.Message, "Attach opportunity", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
