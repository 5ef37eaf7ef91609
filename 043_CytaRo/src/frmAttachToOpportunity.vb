' Lets the user attach the open email to a chosen opportunity record. The constructor stores the
' host objects and the email, loads preferences, and looks up the contact whose business email
' matches the sender. It saves that contact as the shared current contact. Load shows that contact
' and hosts a generic opportunity list, then wires two radio buttons that switch the list between
' that contact's opportunities and all opportunities. The attach button saves the email as a
' message file, turns it into an attachment and records a history on the selected opportunity.
Option Explicit On
Imports Gallanex.UI
Imports Act.Framework
Imports Gallanex.Common.Classes

Public Class frmAttachToOpportunity
    Private HostApplication As HostApplication = Nothing
    Private HostFramework As ActFramework
    Private UsrViewOpportunityList As Gallanex.Common.Views.usrViewGeneric

    ''' <summary>
    ''' Typed as Object, so SenderEmailAddress, Subject and SaveAs are bound at run time; an object
    ''' without them fails only when those lines run.
    ''' </summary>
    Private EmailItem As Object

    Friend Preferences As Preferences_Impact

    Public Sub New(ByVal HostApplication As HostApplication, ByVal HostFramework As ActFramework, ByVal EmailItem As Object)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try

            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.EmailItem = EmailItem

            Dim PreferencesDir As String = String.Empty
            Dim ReferenceName As String = "_Startup"
            ' With no database logged on, preferences use an empty shared directory and the
            ' reference name "_Startup". Otherwise they use the workgroup path and the current
            ' database name.
            If Me.HostFramework.IsLoggedOn Then
                PreferencesDir = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                ReferenceName = Me.HostFramework.CurrentDatabase
            End If

            Me.Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", PreferencesDir, ReferenceName)
            Me.Preferences.CurrentDatabaseName = ReferenceName

            Me.Text = Me.HostFramework.CurrentDatabase

            ' Looks for an exact match of the sender address against the contact business email
            ' field. The result, which may be Nothing, is shared through the application state and
            ' read again in Load.
            Me.HostApplication.ApplicationState.CurrentContact = Gallanex.Common.Classes.Contacts.GetContactbyCriteria(Me.HostFramework, "TBL_CONTACT", "BUSINESS_EMAIL", Act.Framework.Lookups.OperatorEnum.EqualTo, Me.EmailItem.SenderEmailAddress)

        Catch ex As Exception
            ' Errors are logged and any earlier current contact is cleared; the form is still created.
            LogError.Write(ex, "New")
            If Me.HostApplication IsNot Nothing Then Me.HostApplication.ApplicationState.CurrentContact = Nothing
        End Try


    End Sub

    Private Sub frmAttachToOpportunity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            txtEmail.Text = EmailItem.SenderEmailAddress

            If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                TextBox1.Text = "Contact not found!"
            Else
                Me.TextBox1.Text = Me.HostApplication.ApplicationState.CurrentContact.FullName + ", " + Me.HostApplication.ApplicationState.CurrentContact.Company
            End If

            ' The list starts in the EmailContactsOpportunities mode, which neither radio button
            ' handler sets again once the user switches away from it.
            UsrViewOpportunityList = New Gallanex.Common.Views.usrViewGeneric(Me.HostApplication, Me.HostFramework, Me, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.EmailContactsOpportunities, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Single, , ACTData.ACTTableName.Opportunity, "Opportunity", Preferences:=Me.Preferences, EnableGrouping:=True, ApplicationType:=Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.WordOutlook)

            Me.pnlViewOpportunityList.Controls.Add(UsrViewOpportunityList)
            UsrViewOpportunityList.Dock = DockStyle.Fill
            UsrViewOpportunityList.BringToFront()
            UsrViewOpportunityList.RefreshList(True)

            If HostApplication.ApplicationState.CurrentContact Is Nothing Then

                Me.radShowContact.Checked = False
                Me.radShowAll.Enabled = True

                Me.radShowContact.Enabled = False
                Me.radShowAll.Enabled = False

            End If

            ' Handlers are attached only after setup, so the Checked changes made above do not
            ' cause an extra refresh of the list.
            AddHandler radShowContact.CheckedChanged, AddressOf radShowContact_CheckedChanged
            AddHandler radShowAll.CheckedChanged, AddressOf radShowAll_CheckedChanged
        Catch ex As Exception
            LogError.Write(ex, "frmAttachToOpportunity_Load")
        End Try
    End Sub


    Private Sub radShowContact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' CheckedChanged fires for both the button being checked and the one being cleared, so
            ' only the one becoming checked refreshes the list.
            If radShowContact.Checked = True Then
                UsrViewOpportunityList.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ContactsOpportunities
                UsrViewOpportunityList.RefreshList(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "radShowContact_CheckedChanged")
        End Try
    End Sub
    Private Sub radShowAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If radShowAll.Checked = True Then
                UsrViewOpportunityList.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.AllOpportunities
                UsrViewOpportunityList.RefreshList(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "radShowAll_CheckedChanged")
        End Try
    End Sub
    Private Sub uiBtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAttach.Click


        Try

            If UsrViewOpportunityList.GetOpportunitySelected Is Nothing Then
                MessageBox.Show("Please select an opportunity from the list.", "Attach opportunity", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim EmailFilePath As String

            ' The same temp file name is used on every click, so each attach writes the current
            ' email to that one path before reading it back as the attachment.
            EmailFilePath = IO.Path.GetTempPath & "GallanexMSG.msg"
            EmailItem.SaveAs(EmailFilePath, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSG)
            Dim Attachment As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.History, EmailFilePath, EmailItem.Subject, False)

            Dim History As Act.Framework.Histories.History
            ' Records an attachment-type history linked only to the selected opportunity, starting
            ' and ending now. Its regarding text takes the form "sender - subject", and the user's
            ' own record ID goes in both of the last two arguments.
            History = HostFramework.Histories.CreateHistory(Nothing, Nothing, Nothing, HostFramework.Opportunities.GetOpportunityAsOpportunityList(UsrViewOpportunityList.GetOpportunitySelected), System.Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Attachment), False, Date.Now, Date.Now, EmailItem.SenderEmailAddress + " - " + EmailItem.Subject, "Imported from OutLook", Attachment, HostFramework.Contacts.GetMyRecord.ID, HostFramework.Contacts.GetMyRecord.ID)

            ' Button2 makes No the default, so pressing Enter closes the form. Yes keeps the form
            ' open to attach the same email to another opportunity.
            If MessageBox.Show("Email attached. Do you want to attach to another opportunity?", "Opportunity Email", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnAttach_Click")
            MessageBox.Show("The email could not be attached: " & ex.Message, "Attach opportunity", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
