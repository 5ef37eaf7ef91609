' A dialog for editing an Act note. The constructor restores the saved window size and position,
' fills default date, time and the user list, and then either copies an existing note's links,
' date, attachment, manager and text into the controls or, with no note, takes the current contact
' as the contact list. The four list fields carry the note's associations until Save writes them
' back, and only the contacts button can change them. OK calls Save and closes the dialog only
' when Save succeeds.
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Public Class frmRecordNote
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private Note As Act.Framework.Notes.Note
    ''' <summary>
    ''' Stays True unless the constructor receives a note; Save checks it and refuses to proceed
    ''' when it is still True.
    ''' </summary>
    Private lAddingNew As Boolean = True
    ''' <summary>
    ''' These lists are read from the note in PopulateNote and assigned back unchanged in Save,
    ''' except the contact list, which the contact picker can replace.
    ''' </summary>
    Private cContactList As Act.Framework.Contacts.ContactList
    Private cCompanyList As Act.Framework.Companies.CompanyList
    Private cGroupList As Act.Framework.Groups.GroupList
    Private cOpportunityList As Act.Framework.Opportunities.OpportunityList

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
       ByVal HostFramework As Act.Framework.ActFramework, _
       ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, _
       ByVal Note As Act.Framework.Notes.Note)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.Note = Note

        Try
            ' The order matters: PopulateDefault binds cboUsers before PopulateNote searches its
            ' items, and PopulateNote then overwrites the default date and time.
            Call LoadPreferences()

            Call PopulateDefault()

            If Not Me.Note Is Nothing Then
                lAddingNew = False
                Call PopulateNote()
            Else
                Call PopulateNewNote()
            End If

        Catch ex As Exception
            ' Any failure is only logged, so the form can still open partly filled.
            LogError.Write(ex, "frmRecordNote:New")
        End Try

    End Sub

    Private Sub PopulateNote()
        Try
            cContactList = Note.ContactList
            cCompanyList = Note.CompanyList
            cGroupList = Note.GroupList
            cOpportunityList = Note.OpportunityList

            CalcboDate.Value = Note.DisplayDate

            ' Only contacts are shown in the attached-to box; the other association lists are
            ' summarised through AssociationSummary.
            If cContactList IsNot Nothing Then txtAttachedTo.Text = AttachedToText(cContactList)


            CalcboDate.Value = Note.DisplayDate
            ' Both pickers get the full DisplayDate; Save later combines the date part of one with
            ' the time-of-day part of the other.
            CalcboTime.Value = Note.DisplayDate

            If Note.Attachment IsNot Nothing Then
                txtAttachments.Text = Note.Attachment.FileName

            End If
            txtAssociated.Text = Note.AssociationSummary

            ' The manager is matched by Key against ManageUserID; if no item matches, the
            ' selection the data binding set is left in place.
            For Each tUser As Act.Framework.ActivityAvailUsers.AvailUser In cboUsers.Items
                If tUser.Key = Note.ManageUserID Then
                    cboUsers.SelectedItem = tUser
                    Exit For
                End If
            Next


            ' The format is guessed from the first characters: text starting with "{\rtf" loads as
            ' RTF, text starting with "<" goes through RTF.ConvertMEMOtoASC with a scratch
            ' RichTextBox, and anything else loads as plain text.
            If Note.NoteText.StartsWith("{\rtf") Then
                ursRTFEditor.TextRTF = Note.NoteText

            ElseIf Note.NoteText.StartsWith("<") Then
                Dim tRTB = New RichTextBox
                ursRTFEditor.TextASC = RTF.ConvertMEMOtoASC(Note.NoteText, tRTB)
            Else
                ursRTFEditor.TextASC = Note.NoteText
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateNote")
        End Try
    End Sub

    Private Sub PopulateNewNote()
        Try
            ' For a new note the contact list is built from the contact that is current in the
            ' host application.
            cContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
        Catch ex As Exception
            LogError.Write(ex, "PopulateNewNote")
        End Try
    End Sub

    Private Sub PopulateDefault()
        Try
            CalcboDate.Value = Now.Date
            CalcboTime.Value = Now
            cboUsers.DataSource = HostFramework.Activities.GetAvailUsers
        Catch ex As Exception
            LogError.Write(ex, "PopulateDefault")
        End Try
    End Sub

    Private Sub LoadPreferences()
        Try
            ' An empty X value means no position was ever stored, so the form keeps its designer
            ' size and location.
            If Preferences.GetValue("Frm." & Me.Name & ".X") <> String.Empty Then
                ' get the height & width
                Me.Size = New Size(Preferences.GetValue("Frm." & Me.Name & ".Width"), Preferences.GetValue("Frm." & Me.Name & ".Height"))

                ' get the location
                Dim tLocation As Point = New Point(Preferences.GetValue("Frm." & Me.Name & ".X"), Preferences.GetValue("Frm." & Me.Name & ".Y"))

                ' The stored location is applied only if its top-left point lies inside some
                ' screen's bounds, so a position saved on a screen that is no longer present is
                ' ignored while the stored size is still used.
                For Each s As Screen In Screen.AllScreens
                    If s.Bounds.Contains(tLocation) Then
                        Me.Location = tLocation
                        Exit For
                    End If
                Next

                ' Only the exact string "TRUE" maximises the form.
                If Preferences.GetValue("Frm." & Me.Name & ".Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences:FormPosition")
        End Try
    End Sub

    ''' <summary>
    ''' Each contact becomes "&lt;ToString&gt; , &lt;FirstName&gt; [&lt;Company&gt;]", with "; "
    ''' between contacts; a contact with no company ends in " [ ]". If an error occurs, the text
    ''' built so far is returned.
    ''' </summary>
    Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String
        AttachedToText = String.Empty
        Try
            For Each Contact As Act.Framework.Contacts.Contact In cContactList
                If AttachedToText <> String.Empty Then AttachedToText &= "; "
                If Contact.LastName <> Nothing Then AttachedToText &= Contact.ToString.Trim
                AttachedToText &= " , "
                If Contact.FirstName <> Nothing Then AttachedToText &= Contact.FirstName.ToString.Trim
                If Contact.Company <> Nothing Then AttachedToText &= " [" & Contact.Company.ToString.Trim & "]" Else AttachedToText &= " [ ]"
            Next
        Catch ex As Exception
            LogError.Write(ex, "AttachedToText")
        End Try
    End Function

    Private Sub UibtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        ' When Save returns False the dialog stays open so the user can retry or cancel.
        If Save() = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If


    End Sub

    Private Function Save() As Boolean
        Try

            Dim cMemo As String = String.Empty
            Dim cLocalDir As String = String.Empty
            Dim cFileName As String = String.Empty

            ' The memo is always stored as RTF from the editor, whatever format the note
            ' originally had.
            cMemo = ursRTFEditor.TextRTF

            cFileName = txtAttachments.Text
            cLocalDir = ""
            ' cLocalDir receives the text after the last backslash, so "C:\Docs\a.txt" gives
            ' "a.txt"; a path with no backslash leaves it empty.
            If (txtAttachments.Text.LastIndexOf("\") <> -1) Then
                cLocalDir = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)
            End If

            ' This refusal runs before any attachment is created.
            If lAddingNew Then
                MessageBox.Show("Not support by the ACT! SDK at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Dim cAttachment As Act.Framework.SupplementalFiles.Attachment = Nothing
            ' An attachment is created only when the text box names an existing file; otherwise
            ' Note.Attachment is set to Nothing.
            If IO.File.Exists(cFileName) = True Then
                cAttachment = Me.HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Notes, cFileName, cLocalDir, False)
            End If

            Note.Attachment = cAttachment
            Note.CompanyList = cCompanyList
            Note.ContactList = cContactList
            Note.GroupList = cGroupList
            Note.OpportunityList = cOpportunityList
            Note.NoteText = cMemo
            Note.IsPrivate = UiChkPrivate.Checked
            ' If no user is selected, SelectedItem is Nothing, so reading Key throws; the outer
            ' Catch logs this and Save returns False.
            Note.ManageUserID = CType(cboUsers.SelectedItem, Act.Framework.ActivityAvailUsers.AvailUser).Key
            ' This keeps the day from the date picker and the clock time from the time picker, for
            ' example a day at midnight plus 14:30 gives that day at 14:30.
            Note.DisplayDate = CalcboDate.Value.Date + CalcboTime.Value.TimeOfDay
            Try
                ' Errors from Update are shown to the user instead of being logged, and returning
                ' False keeps the form open.
                Note.Update()
            Catch ex2 As Exception
                MessageBox.Show("The Act! SDK returned an error on 'Note.Update()' method. Please contact them regarding this SDK message. It may not be supported at this time." & vbCr & vbCr & _
                "SDK message: " & ex2.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try

            Return True

        Catch ex As Exception
            LogError.Write(ex, "Save")
            Return False
        End Try
    End Function

    Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles UiBbtnContacts.Click
        Try

            Dim cLastName As Act.Framework.Contacts.ContactFieldDescriptor = _
            HostFramework.Contacts.GetContactFieldDescriptor( _
            "TBL_CONTACT.LASTNAME", True)

            Dim cFirstName As Act.Framework.Contacts.ContactFieldDescriptor = _
            HostFramework.Contacts.GetContactFieldDescriptor( _
            "TBL_CONTACT.FIRSTNAME", True)

            ' Contacts in the picker are sorted by last name and then by first name, both
            ' ascending.
            Dim cSortCriteria As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() _
            {New Act.Shared.Collections.SortCriteria( _
            cLastName, System.ComponentModel.ListSortDirection.Ascending), _
            New Act.Shared.Collections.SortCriteria( _
            cFirstName, System.ComponentModel.ListSortDirection.Ascending)}


            ' The current cContactList is passed to the picker so that the existing selection
            ' appears preselected.
            Dim tContactPickerDialog As Act.UI.Contacts.ContactPickerDialog = _
            New Act.UI.Contacts.ContactPickerDialog( _
            HostApplication, _
            HostFramework.Contacts.GetContacts(cSortCriteria), cContactList)

            tContactPickerDialog.SelectedContactRequired = True

            If tContactPickerDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' On cancel the previous contact list is kept.
                cContactList = tContactPickerDialog.SelectedContacts
            End If
            tContactPickerDialog.Dispose()
            ' The text is rebuilt even after cancel, which matches the unchanged list.
            txtAttachedTo.Text = AttachedToText(cContactList)

        Catch ex As Exception
            LogError.Write(ex, "UiBbtnContacts_Click")
        End Try
    End Sub

    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click
        Dim cOFD As OpenFileDialog = New OpenFileDialog

        cOFD.DefaultExt = "*.*"
        cOFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        cOFD.Filter = "All Files| *.*"
        cOFD.Title = "Attachment"

        If cOFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Only the path is stored here; Save creates the actual attachment from this text.
            txtAttachments.Text = cOFD.FileName
        End If
        cOFD.Dispose()

    End Sub


End Class
