' Lets the user choose two contact lists for a sub-entity item: one that starts from the item's
' current contacts, and one that starts empty for adding. The constructor loads the current
' contacts into ContactList and shows them as text. Each checkbox turns its picker button and text
' box on or off and re-evaluates the OK button. Each picker button opens the Act contact picker
' with that list preselected, then stores the result and refreshes the text. The caller reads the
' two lists and the two checked flags through the public properties.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.UI

Public Class frmChangeContacts

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Set by the constructor from the item's contacts; stays Nothing if that call throws, because
    ''' the exception is swallowed.
    ''' </summary>
    Private ContactList As Act.Framework.Contacts.ContactList = Nothing
    ''' <summary>
    ''' Starts as Nothing, so the first add-picker opens with nothing preselected and the add text
    ''' box stays empty until a pick is made.
    ''' </summary>
    Private ContactListAdd As Act.Framework.Contacts.ContactList = Nothing

#Region " Properties "
    Public ReadOnly Property SelectedContacts() As Act.Framework.Contacts.ContactList
        Get
            Return ContactList
        End Get
    End Property

    Public ReadOnly Property SelectedContactsAdd() As Act.Framework.Contacts.ContactList
        Get
            Return ContactListAdd
        End Get
    End Property

    ''' <summary>
    ''' True only for Checked; an Indeterminate state counts as unchecked.
    ''' </summary>
    Public ReadOnly Property isContactsChecked() As Boolean
        Get
            If chkContact.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isContactAddChecked() As Boolean
        Get
            If chkContactAdd.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#Region " New "

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal subEntityItem As CustomSubEntityGallanex)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' A failure here is swallowed without logging, unlike the other handlers, which leaves
        ' ContactList as Nothing and the text box blank.
        Try
            ContactList = subEntityItem.GetContacts(Nothing)
            txtAttachedContacts.Text = AttachedToText(ContactList)
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region " Main Form Control "

    Private Sub SetOKState()

        Try
            ' OK stays enabled while at least one of the two boxes is checked, and turns off once
            ' both are cleared.
            If chkContact.CheckState = CheckState.Checked Or chkContactAdd.CheckState = CheckState.Checked Then
                uiBtnOK.Enabled = True
            Else
                uiBtnOK.Enabled = False
            End If
        Catch ex As Exception

            Utilities.LogError.Write(ex, "SetOKState")
        End Try
        
    End Sub

    Private Sub chkContact_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkContact.CheckedChanged
        ' The button and the text box follow the checkbox, so the attached list can only be
        ' changed while it is checked.
        UiBbtnContacts.Enabled = chkContact.Checked
        txtAttachedContacts.Enabled = chkContact.Checked
        SetOKState()
    End Sub

    Private Sub txtAttachedTo_ButtonClick()
        Try
            ' Show List of Contacts

            Dim LastDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            Dim FirstDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            LastDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            FirstDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim sorts() As Act.Shared.Collections.SortCriteria
            sorts = {New Act.Shared.Collections.SortCriteria(LastDescriptor, ListSortDirection.Ascending), _
                     New Act.Shared.Collections.SortCriteria(FirstDescriptor, ListSortDirection.Ascending)
                    }

            ' The picker lists every contact, sorted by last name and then first name, with the
            ' current ContactList preselected.
            Dim NewPicker As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sorts), ContactList)
            NewPicker.SelectedContactRequired = True

            ' On Cancel, ContactList keeps its previous value, yet the text is still rebuilt
            ' below.
            If NewPicker.ShowDialog = DialogResult.OK Then
                ContactList = NewPicker.SelectedContacts
            End If
            ' Dialogs shown with ShowDialog are not disposed on close, so it is disposed here.
            NewPicker.Dispose()

            txtAttachedContacts.Text = AttachedToText(ContactList)

        Catch ex As Exception

            Utilities.LogError.Write(ex, "txtContact_ButtonClick")
        End Try

    End Sub

    Private Sub txtAddTo_ButtonClick()
        Try

            ' Show List of Contacts
            Dim LastDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            Dim FirstDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
            LastDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            FirstDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim sorts() As Act.Shared.Collections.SortCriteria = _
            {New Act.Shared.Collections.SortCriteria(LastDescriptor, ListSortDirection.Ascending), _
             New Act.Shared.Collections.SortCriteria(FirstDescriptor, ListSortDirection.Ascending)
            }
            ' Mirrors the attached-contacts picker, but reads and writes ContactListAdd and
            ' txtAddContacts.
            Dim NewPicker As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sorts), ContactListAdd)
            NewPicker.SelectedContactRequired = True

            If NewPicker.ShowDialog = DialogResult.OK Then
                ContactListAdd = NewPicker.SelectedContacts
            End If
            NewPicker.Dispose()

            txtAddContacts.Text = AttachedToText(ContactListAdd)

        Catch ex As Exception
            Utilities.LogError.Write(ex, "txtAddTo_ButtonClick")
        End Try
    End Sub

    Private Sub UiBbtnContacts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBbtnContacts.Click
        txtAttachedTo_ButtonClick()
    End Sub

    ''' <summary>
    ''' Builds one "Last, First [Company]" entry per contact and joins them with "; ". For example,
    ''' contacts Smith/Ann/Acme and Lee with no first name or company give "Smith, Ann [Acme]; Lee,
    ''' ". A Nothing list gives an empty string. If an exception occurs, the text built so far is
    ''' returned.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String

        ' Contact List Name = Last, First;

        Dim strName As String = String.Empty

        Try
            If cContactList IsNot Nothing Then
                Dim con As Act.Framework.Contacts.Contact
                For Each con In cContactList
                    If strName <> String.Empty Then
                        strName = strName & "; "
                    End If
                    ' In VB, comparing a string with Nothing treats Nothing as "", so both null
                    ' and empty names are skipped here.
                    If con.LastName <> Nothing Then
                        strName = strName & con.LastName.ToString.Trim
                    End If
                    ' The comma is always appended, even when both names are missing.
                    strName = strName & ", "
                    If con.FirstName <> Nothing Then
                        strName = strName & con.FirstName.ToString.Trim
                    End If
                    If con.Company <> Nothing Then
                        strName = strName & " [" & con.Company.ToString.Trim & "]"
                    End If
                Next
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "AttachedToText")
        End Try

        ' Assigning to the function name sets the return value.
        AttachedToText = strName

    End Function


#End Region

    Private Sub UiBbtnContactsAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBbtnContactsAdd.Click
         txtAddTo_ButtonClick()
    End Sub

    ''' <summary>
    ''' Mirrors chkContact_CheckedChanged for the add list.
    ''' </summary>
    Private Sub chkContactAdd_CheckedChanged(sender As Object, e As EventArgs) Handles chkContactAdd.CheckedChanged
        UiBbtnContactsAdd.Enabled = chkContactAdd.Checked
        txtAddContacts.Enabled = chkContactAdd.Checked
        SetOKState()
    End Sub
End Class
