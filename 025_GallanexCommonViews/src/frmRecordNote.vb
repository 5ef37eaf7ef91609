' Shows a dialog that edits an ACT! note. The constructor restores the saved window size and
' position, then fills in defaults: the current date and time, the bound user list and the RTF
' editor. It then either copies an existing note into the controls or, when no note is given,
' takes the current contact from the host application. The four relation lists are kept in fields
' and shared by the populate methods, the contact picker and Save. OK runs Save, which refuses new
' notes and otherwise writes the controls back to the note and calls Update; most steps log their
' errors instead of raising them.
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities


Public Class frmRecordNote : Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Public Sub New(ByVal HostApplication As ActApplication, _
                  ByVal HostFramework As ActFramework, _
                  ByVal Preferences As Classes.Preferences_Impact, _
                  ByVal Note As Act.Framework.Notes.Note)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.Note = Note

        ' The order matters: PopulateDefault creates the editor and binds cboUsers, and
        ' PopulateNote then writes into both.
        Try
            LoadPreferences()

            PopulateDefault()

            ' lAddingNew stays True only when no note was passed, and Save refuses to save in that
            ' case.
            If Me.Note IsNot Nothing Then
                lAddingNew = False
                PopulateNote()
            Else
                PopulateNewNote()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmRecordNote:New")
        End Try

    End Sub

    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework
    Dim Preferences As Classes.Preferences_Impact
    Dim Note As Act.Framework.Notes.Note
    Dim lAddingNew As Boolean = True
    ''' <summary>
    ''' This instance is replaced in PopulateDefault, so only the second instance ends up inside
    ''' Panel1.
    ''' </summary>
    Friend ursRTFEditor As New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex

    ''' <summary>
    ''' These lists travel from the populate methods and the contact picker into Save, which assigns
    ''' all four back to the note; for a new note only the contact list is ever set.
    ''' </summary>
    Dim cContactList As ContactList
    Dim cCompanyList As CompanyList
    Dim cGroupList As GroupList
    Dim cOpportunityList As OpportunityList

    Private Sub PopulateNote()
        Try
            cContactList = Note.ContactList
            cCompanyList = Note.CompanyList
            cGroupList = Note.GroupList
            cOpportunityList = Note.OpportunityList

            ' Both pickers take the full DisplayDate, and Save later recombines the date part of
            ' one with the time of day of the other.
            CalcboDate.Value = Note.DisplayDate
            If cContactList IsNot Nothing Then txtAttachedTo.Text = AttachedToText(cContactList)
            CalcboDate.Value = Note.DisplayDate
            CalcboTime.Value = Note.DisplayDate

            If Note.Attachment IsNot Nothing Then txtAttachments.Text = Note.Attachment.FileName
            txtAssociated.Text = Note.AssociationSummary

            ' Users are matched by Key against ManageUserID; if none matches, the selection left
            ' by the data binding stays.
            For Each col As Act.Framework.ActivityAvailUsers.AvailUser In cboUsers.Items
                If col.Key = Note.ManageUserID Then
                    cboUsers.SelectedItem = col
                    Exit For
                End If
            Next

            ' Text starting with "{\rtf" is loaded as RTF and anything else as plain text, but
            ' Save always reads TextRTF back.
            If Note.NoteText.StartsWith("{\rtf") Then
                ursRTFEditor.TextRTF = Note.NoteText
            Else
                ursRTFEditor.TextASC = Note.NoteText
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateNote")
        End Try
    End Sub

    Private Sub PopulateNewNote()
        Try
            ' The company, group and opportunity lists stay Nothing for a new note.
            cContactList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateNewNote")
        End Try
    End Sub

    Private Sub PopulateDefault()
        Try
            CalcboDate.Value = Now.Date
            CalcboTime.Value = Now

            ' The items are AvailUser objects, which PopulateNote searches by Key and Save casts
            ' from SelectedItem.
            cboUsers.DataSource = (HostFramework.Activities.GetAvailUsers)

            ursRTFEditor = New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex
            ursRTFEditor.Dock = DockStyle.Fill
            Panel1.Controls.Add(ursRTFEditor)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateDefault")
        End Try

    End Sub

    Private Sub LoadPreferences()
        Try
            ' Only the X key gates the restore. A missing or non-numeric Width, Height or Y makes
            ' CType throw, the error is logged, and the remaining steps are skipped.
            If Preferences.GetValue("Frm." & Me.Name & ".X") <> String.Empty Then

                Me.Size = New System.Drawing.Size(CType(Preferences.GetValue("Frm." & Me.Name & ".Width"), Integer), CType(Preferences.GetValue("Frm." & Me.Name & ".Height"), Integer))

                Dim demoPoint As New System.Drawing.Point(CType(Preferences.GetValue("Frm." & Me.Name & ".X"), Integer), CType(Preferences.GetValue("Frm." & Me.Name & ".Y"), Integer))

                ' The saved location is applied only if its top-left point lies on some screen;
                ' otherwise the default location stays, while the size is still applied.
                For Each scrn As Screen In Screen.AllScreens
                    If scrn.Bounds.Contains(demoPoint) Then
                        Me.Location = demoPoint
                        Exit For
                    End If
                Next

                ' The stored value must be exactly "TRUE"; any other value leaves the window state
                ' unchanged.
                If Preferences.GetValue("Frm." & Me.Name & ".Maximized") = "TRUE" Then Me.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferences:FormPosition")
        End Try
    End Sub

#Region " Form Controls "

    ''' <summary>
    ''' Builds entries of the form "name , first [company]" joined by "; ". For example, a contact
    ''' with an empty last name, first name Ann and no company gives " , Ann [ ]". On an exception,
    ''' the text built so far is returned.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As ContactList) As String
        Dim strRel As String = String.Empty
        Try
            For Each contact As Contact In cContactList
                If strRel <> String.Empty Then strRel += "; "
                ' The part before the comma is contact.ToString rather than LastName, and an empty
                ' string counts as Nothing in this comparison.
                If (contact.LastName <> Nothing) Then strRel += contact.ToString.Trim
                strRel += " , "
                If (contact.FirstName <> Nothing) Then strRel += contact.FirstName.ToString.Trim
                If (contact.Company <> Nothing) Then
                    strRel += " [" + contact.Company.ToString.Trim + "]"
                Else
                    strRel += " [ ]"
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "AttachedToText")
        End Try
        Return strRel
    End Function

    ''' <summary>
    ''' The dialog stays open whenever Save returns False.
    ''' </summary>
    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        If Save() = True Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Function Save() As Boolean
        Try
            Dim strBody As String = String.Empty
            Dim strAttachmentPath As String = String.Empty
            Dim strAttachmentName As String = String.Empty

            strBody = ursRTFEditor.TextRTF
            strAttachmentPath = txtAttachments.Text

            strAttachmentName = ""
            ' The name is the text after the last backslash, so a path with no backslash gives an
            ' empty name.
            If txtAttachments.Text.LastIndexOf("\") <> -1 Then strAttachmentName = txtAttachments.Text.Substring(txtAttachments.Text.LastIndexOf("\") + 1)

            ' Returning False keeps the dialog open, because OK closes it only on success. This
            ' refusal runs before any attachment is created.
            If lAddingNew = True Then
                MessageBox.Show("Not support by the ACT! SDK at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            Else
                Dim attachNote As Act.Framework.SupplementalFiles.Attachment = Nothing
                ' When the text box does not name an existing file, attachNote stays Nothing and
                ' Note.Attachment is set to Nothing.
                If System.IO.File.Exists(strAttachmentPath) Then attachNote = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.File, strAttachmentPath, strAttachmentName, False)

                Note.Attachment = attachNote
                Note.CompanyList = cCompanyList
                Note.ContactList = cContactList
                Note.GroupList = cGroupList
                Note.OpportunityList = cOpportunityList
                Note.NoteText = strBody
                Note.IsPrivate = UiChkPrivate.Checked
                ' If no user is selected, DirectCast throws; the outer handler logs it and returns
                ' False.
                Note.ManageUserID = DirectCast(cboUsers.SelectedItem, Act.Framework.ActivityAvailUsers.AvailUser).Key
                ' For example, the picker date plus a picker time of 14:30 gives that date at
                ' 14:30.
                Note.DisplayDate = CalcboDate.Value.Date + CalcboTime.Value.TimeOfDay
                ' An Update failure is shown to the user with the SDK message, while other
                ' failures in Save are only logged; both keep the dialog open.
                Try
                    Note.Update()
                Catch ex As Exception
                    MessageBox.Show("The Sage ACT! SDK returned an error on 'Note.Update()' method. Please contact Sage regarding this SDK message. It may not be supported at this time." & vbCr & vbCr & "SDK message: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End Try

            End If

            Return True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "Save")
            Return False
        End Try
    End Function

    Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBbtnContacts.Click
        Try
            ' The contacts offered are sorted by last name and then by first name, both ascending.
            Dim lastNameDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim firstNameDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            Dim sortOrder As Act.Shared.Collections.SortCriteria() = New Act.Shared.Collections.SortCriteria() { _
                New Act.Shared.Collections.SortCriteria(lastNameDescriptor, System.ComponentModel.ListSortDirection.Ascending), _
                New Act.Shared.Collections.SortCriteria(firstNameDescriptor, System.ComponentModel.ListSortDirection.Ascending) _
            }

            ' The current list is passed in as the preselection, and at least one contact must be
            ' chosen.
            Dim contactPicker As Act.UI.Contacts.ContactPickerDialog = New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortOrder), cContactList)
            contactPicker.SelectedContactRequired = True
            ' Cancelling keeps the previous list, but the text is rebuilt either way.
            If contactPicker.ShowDialog() = Windows.Forms.DialogResult.OK Then cContactList = contactPicker.SelectedContacts
            contactPicker.Dispose()
            txtAttachedTo.Text = AttachedToText(cContactList)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBbtnContacts_Click")
        End Try
    End Sub

    Private Sub UibtnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnAttach.Click

        Dim dlgFileDialog As New OpenFileDialog

        dlgFileDialog.DefaultExt = "*.*"
        dlgFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        dlgFileDialog.Filter = "All Files| *.*"
        dlgFileDialog.Title = "Attachment"

        'make call to OpenFileDialog
        ' take values returned by CommonDialog and apply them to the textbox
        If dlgFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The full path is stored here, and Save later checks that it exists and splits off
            ' the file name.
            txtAttachments.Text = dlgFileDialog.FileName
        End If
        dlgFileDialog.Dispose()

    End Sub

#End Region

End Class
