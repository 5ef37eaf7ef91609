' A dialog for choosing changes to a history record: its start date and time, its duration, the
' contacts it is attached to, and contacts to add. The constructor preloads the controls from an
' existing history. Each checkbox enables its own editors and re-evaluates whether OK is allowed.
' The two contact lists and TotalTimeSpan are the shared state: the picker handlers and duration
' handlers write them, and the caller reads them through the read-only properties, together with
' the is...Checked flags, after the dialog closes.
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Histories

Public Class frmHistoryChange

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Contacts the history is attached to. It starts from the history passed to the constructor
    ''' and is replaced only when the picker returns OK.
    ''' </summary>
    Private ContactList As ContactList = Nothing
    ''' <summary>
    ''' Contacts chosen through the separate add picker. It stays Nothing until that picker returns
    ''' OK.
    ''' </summary>
    Private ContactListAdd As ContactList = Nothing
    ''' <summary>
    ''' The duration currently in effect. The constructor and both duration handlers write it, and
    ''' SelectedEndDate reads it.
    ''' </summary>
    Public TotalTimeSpan As New TimeSpan


    Public ReadOnly Property SelectedContacts() As ContactList
        Get
            Return Me.ContactList
        End Get
    End Property

    Public ReadOnly Property SelectedContactsAdd() As ContactList
        Get
            Return Me.ContactListAdd
        End Get
    End Property

    Public ReadOnly Property SelectedStartDate() As Date
        Get
            ' Takes the day from calDate and the time of day from CalcboTime, so a chosen day with
            ' 14:30 in the time control gives that day at 14:30.
            Return calDate.Value.Date + CalcboTime.Value.TimeOfDay
        End Get
    End Property

    Public ReadOnly Property SelectedEndDate() As Date
        Get
            ' For example, a start of 14:30 with a 45 minute span ends at 15:15.
            Return Me.SelectedStartDate + Me.SelectedTimeSpan
        End Get
    End Property
    Public ReadOnly Property SelectedTimeSpan() As TimeSpan
        Get
            Return Me.TotalTimeSpan
        End Get
    End Property

    Public ReadOnly Property isContactsChecked() As Boolean
        Get
            ' Only a fully Checked state counts, so an Indeterminate box reads as False. The same
            ' holds for the other three flags.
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
    Public ReadOnly Property isDurationChecked() As Boolean
        Get
            If chkDuration.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property isDateChecked() As Boolean
        Get
            If chkDate.CheckState = CheckState.Checked Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal history As Act.Framework.Histories.History)

        Me.InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' These defaults of today at midnight stay in place if reading the history below throws
        ' part way.
        Me.calDate.Value = Now.Date
        Me.CalcboTime.Value = Now.Date

        Try

            Me.ContactList = history.ContactList
            Me.txtAttachedContacts.Text = Me.AttachedToText(Me.ContactList)
            Me.calDate.Value = history.StartTime
            Me.CalcboTime.Value = history.StartTime

            ' A history whose end is before its start gives a negative span, which is reset to
            ' zero just below.
            Me.TotalTimeSpan = history.EndTime - history.StartTime

            If Me.TotalTimeSpan.TotalMinutes < 0 Then
                cboDurationValue.Text = "0 Min"
                Me.TotalTimeSpan = New TimeSpan
            End If
            ' The text is rounded up to whole minutes, so 90.5 minutes shows as "91 Min", but
            ' TotalTimeSpan keeps the exact span.
            Me.cboDurationValue.Text = System.Math.Ceiling(Me.TotalTimeSpan.TotalMinutes).ToString() & " Min"

        Catch ex As Exception
            ' No History
        End Try

    End Sub


    Private Sub SetOKState()

        Try

            ' OK is enabled while at least one of the four change checkboxes is checked, and
            ' disabled once none are.
            If chkContact.CheckState = CheckState.Checked Or chkDate.CheckState = CheckState.Checked Or chkDuration.CheckState = CheckState.Checked Or chkContactAdd.CheckState = CheckState.Checked Then
                uiBtnOK.Enabled = True
            Else
                uiBtnOK.Enabled = False
            End If

        Catch ex As Exception

            LogError.Write(ex, "SetOKState")

        End Try

    End Sub

    Private Sub chkDate_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDate.CheckedChanged

        ' The date and time editors follow the checkbox, so the values are editable only while a
        ' date change is requested.
        Me.calDate.Enabled = Me.chkDate.Checked
        Me.CalcboTime.Enabled = Me.chkDate.Checked

        '   Do next step
        SetOKState()

    End Sub

    Private Sub chkDuration_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDuration.CheckedChanged

        Me.cboDurationValue.Enabled = Me.chkDuration.Checked
        '   Do next step
        SetOKState()

    End Sub

    Private Sub chkContact_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkContact.CheckedChanged

        Me.UiBbtnContacts.Enabled = Me.chkContact.Checked
        Me.txtAttachedContacts.Enabled = Me.chkContact.Checked
        '   Do next step
        SetOKState()

    End Sub

    Private Sub txtAttachedTo_ButtonClick()

        Try

            Dim dcLastName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim dcFirstName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            ' The picker lists every contact, sorted by last name and then by first name.
            Dim sortCriteria() As Act.Shared.Collections.SortCriteria = New Act.Shared.Collections.SortCriteria() _
                    {New Act.Shared.Collections.SortCriteria(dcLastName, System.ComponentModel.ListSortDirection.Ascending) _
                    , New Act.Shared.Collections.SortCriteria(dcFirstName, System.ComponentModel.ListSortDirection.Ascending) _
            }

            ' The current ContactList is passed in as the initial selection, so previously chosen
            ' contacts appear preselected.
            Dim objContactPickerDialog As New Act.UI.Contacts.ContactPickerDialog(Me.HostApplication, Me.HostFramework.Contacts.GetContacts(sortCriteria), Me.ContactList)
            objContactPickerDialog.SelectedContactRequired = True

            If (objContactPickerDialog.ShowDialog() = DialogResult.OK) Then
                ' Cancelling leaves the previous list untouched. The text box is refreshed below
                ' either way.
                Me.ContactList = objContactPickerDialog.SelectedContacts
            End If

            Me.txtAttachedContacts.Text = Me.AttachedToText(Me.ContactList)

        Catch ex As Exception

            LogError.Write(ex, "txtContact_ButtonClick")

        End Try

    End Sub

    Private Sub txtAddTo_ButtonClick()

        Try

            Dim dcLastName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim dcFirstName As ContactFieldDescriptor = Me.HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim sortCriteria() As Act.Shared.Collections.SortCriteria = New Act.Shared.Collections.SortCriteria() _
                    {New Act.Shared.Collections.SortCriteria(dcLastName, System.ComponentModel.ListSortDirection.Ascending) _
                    , New Act.Shared.Collections.SortCriteria(dcFirstName, System.ComponentModel.ListSortDirection.Ascending) _
            }

            ' Same flow as the attached picker, but it reads and writes ContactListAdd and the add
            ' text box.
            Dim objContactPickerDialog As New Act.UI.Contacts.ContactPickerDialog(Me.HostApplication, Me.HostFramework.Contacts.GetContacts(sortCriteria), Me.ContactListAdd)
            objContactPickerDialog.SelectedContactRequired = True

            If (objContactPickerDialog.ShowDialog() = DialogResult.OK) Then
                Me.ContactListAdd = objContactPickerDialog.SelectedContacts
            End If

            Me.txtAddContacts.Text = Me.AttachedToText(Me.ContactListAdd)

        Catch ex As Exception

            LogError.Write(ex, "txtAddTo_ButtonClick")

        End Try

    End Sub

    Private Sub UiBbtnContacts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBbtnContacts.Click

        Me.txtAttachedTo_ButtonClick()

    End Sub

    ''' <summary>
    ''' Builds a display string of "Last, First [Company]" entries joined by "; ", for example "L1,
    ''' F1 [C1]; L2, F2". A Nothing list gives an empty string. If an exception occurs, it is logged
    ''' and the text built so far is returned.
    ''' </summary>
    Public Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String

        Dim sAttachedText As String = String.Empty
        Try

            If Not cContactList Is Nothing Then
                For Each oRow As Contact In cContactList
                    ' The separator goes before every entry except the first, so there is no
                    ' leading or trailing "; ".
                    If sAttachedText <> String.Empty Then sAttachedText &= "; "

                    If Not oRow.LastName = Nothing Then sAttachedText &= oRow.LastName.ToString.Trim
                    ' The comma is added even when the last name is missing, so that entry still
                    ' starts with ", ".
                    sAttachedText &= ", "
                    If Not oRow.FirstName = Nothing Then sAttachedText &= oRow.FirstName.ToString.Trim

                    ' The company bracket is added only when a company is present.
                    If Not oRow.Company = Nothing Then
                        sAttachedText &= " [" & oRow.Company.ToString.Trim & "]"
                    End If

                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "AttachedToText")
        End Try
        Return sAttachedText
    End Function



    Private Sub cboDurationValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDurationValue.SelectedIndexChanged

        ' Each case below maps a preset label to its span. Any other text, including a typed
        ' value, gives a zero span.
        TotalTimeSpan = New TimeSpan

        ' sender is Object, so .text is resolved by late binding at run time.
        Select Case sender.text
            Case "5 Min"
                Me.TotalTimeSpan = New TimeSpan(0, 5, 0)
            Case "10 Min"
                Me.TotalTimeSpan = New TimeSpan(0, 10, 0)
            Case "15 Min"
                Me.TotalTimeSpan = New TimeSpan(0, 15, 0)
            Case "20 Min"
                Me.TotalTimeSpan = New TimeSpan(0, 20, 0)
            Case "30 Min"
                Me.TotalTimeSpan = New TimeSpan(0, 30, 0)
            Case "45 Min"
                Me.TotalTimeSpan = New TimeSpan(0, 45, 0)
            Case "1 Hr"
                Me.TotalTimeSpan = New TimeSpan(1, 0, 0)
            Case "1 Hr 30 Min"
                Me.TotalTimeSpan = New TimeSpan(1, 30, 0)
            Case "2 Hr"
                Me.TotalTimeSpan = New TimeSpan(2, 0, 0)
            Case "2 Hr 30 Min"
                Me.TotalTimeSpan = New TimeSpan(2, 30, 0)
            Case "3 Hr"
                Me.TotalTimeSpan = New TimeSpan(3, 0, 0)
            Case "3 Hr 30 Min"
                Me.TotalTimeSpan = New TimeSpan(3, 30, 0)
            Case "4 Hr"
                Me.TotalTimeSpan = New TimeSpan(4, 0, 0)
            Case "4 Hr 30 Min"
                Me.TotalTimeSpan = New TimeSpan(4, 30, 0)
            Case Else
                Me.TotalTimeSpan = New TimeSpan(0, 0, 0)
        End Select

        '   Update
        Me.cboDurationValue.Text = System.Math.Ceiling(Me.TotalTimeSpan.TotalMinutes).ToString() & " Min"

    End Sub

    Private Sub cboDurationValue_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cboDurationValue.Validated

        Try
            ' Reads the box's text as a number of minutes through
            ' Utilities.Strings.StripNonNumeric. For example, "45 Min" gives a 45 minute span. If
            ' the conversion throws, the exception is ignored and the previous TotalTimeSpan
            ' stays.
            Me.TotalTimeSpan = New TimeSpan(0, Convert.ToInt32(Utilities.Strings.StripNonNumeric(cboDurationValue.Text)), 0)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UiBbtnContactsAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UiBbtnContactsAdd.Click
        Me.txtAddTo_ButtonClick()
    End Sub

    Private Sub chkContactAdd_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkContactAdd.CheckedChanged

        ' Mirrors chkContact_CheckedChanged for the add list. The picker button and text box are
        ' usable only while the box is checked.
        Me.UiBbtnContactsAdd.Enabled = Me.chkContactAdd.Checked
        Me.txtAddContacts.Enabled = Me.chkContactAdd.Checked
        '   Do next step
        SetOKState()

    End Sub

End Class
