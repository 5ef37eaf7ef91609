' Gathers which fields of an existing activity the user wants to change and the new values for
' them, without applying anything to the activity itself. The constructor stores the host objects
' and the activity, then PopulateUI fills the controls from that activity. Each check box enables
' its own input controls and calls SetOKState, so the Change button is enabled only while at least
' one box is checked. After the dialog closes with OK, the caller reads the is...Checked flags and
' the Selected... properties. The contact picker and the duration box replace the contact list and
' duration fields as the user edits.
Imports Gallanex.Common.UI.ImpactControls
Imports Gallanex.Common.Classes.CustomControls

Public Class frmActivityChange

#Region "Constructor and private members"

  Dim HostApplication As Act.UI.ActApplication
  ''' <summary>
  ''' Stays Nothing until PopulateUI loads the activity's contacts, and is replaced only when the
  ''' contact picker returns OK.
  ''' </summary>
  Private ContactList As Act.Framework.Contacts.ContactList = Nothing
  ''' <summary>
  ''' Exact length of the loaded activity, from end time minus start time. The Nothing initializer
  ''' leaves it at zero if PopulateUI fails before setting it.
  ''' </summary>
  Public TotalTimeSpan As TimeSpan = Nothing
  ''' <summary>
  ''' Duration taken from the duration box. It starts equal to TotalTimeSpan and changes only when
  ''' that box holds text with a number in it.
  ''' </summary>
  Public DurationTimeSpan As TimeSpan = Nothing
  Private activity As Act.Framework.Activities.Activity
  Private HostFramework As Act.Framework.ActFramework

  ''' <summary>
  ''' PopulateUI must run after InitializeComponent, because it writes into the designer-created
  ''' controls. Any error inside it is logged, and the form still opens with whatever was filled
  ''' before the failure.
  ''' </summary>
  Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                 ByVal HostFramework As Act.Framework.ActFramework, _
                 ByVal activity As Act.Framework.Activities.Activity)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
    Me.activity = activity
    PopulateUI()

  End Sub

#End Region

#Region "Properties"

  Public ReadOnly Property SelectedContacts() As Act.Framework.Contacts.ContactList
    Get
      Return ContactList
    End Get
  End Property

  Public ReadOnly Property SelectedStartDate() As DateTime
    Get
      ' Only the time of day is taken from the time box and added to the date box value. For
      ' example, midnight of the chosen day plus a 14:30 time gives 14:30 on that day.
      Return calDate.Value + CalcboTime.Value.TimeOfDay
    End Get
  End Property


  Public ReadOnly Property SelectedEndDate() As DateTime
    Get
      ' Adds the activity's original length from PopulateUI to the selected start date and time.
      ' The duration box only feeds SelectedDurationTimeSpan.
      Return SelectedStartDate + SelectedTimeSpan

    End Get
  End Property

  Public ReadOnly Property SelectedTimeSpan() As TimeSpan
    Get
      Return TotalTimeSpan
    End Get
  End Property

  ''' <summary>
  ''' Can differ from SelectedTimeSpan once the user edits the duration box, and SelectedEndDate
  ''' does not use it.
  ''' </summary>
  Public ReadOnly Property SelectedDurationTimeSpan() As TimeSpan
    Get
      Return DurationTimeSpan
    End Get
  End Property

  ''' <summary>
  ''' Each is...Checked property is true only for CheckState.Checked, so an indeterminate box counts
  ''' as unchecked.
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

  Public ReadOnly Property isDurationChecked() As Boolean
    Get
      If chkDuration.CheckState = CheckState.Checked Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property

  Friend ReadOnly Property SelectedAlarm() As Integer
    Get
      ' Returns the minute count stored with the chosen alarm entry, or -1 for "No Alarm". The
      ' cast assumes an item is selected, which PopulateUI ensures by selecting index 0.
      Return CInt(CType(cboAlarm.SelectedItem, Utilities.Objects.ObjectNamed).Value)
    End Get
  End Property

  Friend ReadOnly Property SelectedType() As Act.Framework.Activities.ActivityType
    Get
      ' The item is cast directly, because the combo box is bound to the framework's activity type
      ' list in PopulateUI.
      Return CType(cboType.SelectedItem, Act.Framework.Activities.ActivityType)
    End Get
  End Property


  Friend ReadOnly Property SelectedPriority() As Act.Framework.Activities.ActivityPriority
    Get
      Return CType(cboPriority.SelectedItem, Act.Framework.Activities.ActivityPriority)
    End Get
  End Property


  Friend ReadOnly Property SelectedRegarding() As String
    Get
      Return txtRegarding.Text
    End Get
  End Property

  Friend ReadOnly Property SelectedLocation() As String
    Get
      Return txtLocation.Text
    End Get
  End Property


  Friend ReadOnly Property isDateChecked() As Boolean
    Get
      If chkDate.CheckState = CheckState.Checked Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property


  Friend ReadOnly Property isTypeChecked() As Boolean
    Get
      If chkType.CheckState = CheckState.Checked Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property


  Friend ReadOnly Property isPriorityChecked() As Boolean
    Get
      If chkPriority.CheckState = CheckState.Checked Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property


  Friend ReadOnly Property isLocationChecked() As Boolean
    Get
      If chkLocation.CheckState = CheckState.Checked Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property


  Friend ReadOnly Property isRegardingChecked() As Boolean
    Get
      If chkRegarding.CheckState = CheckState.Checked Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property

  Friend ReadOnly Property isAlarmChecked() As Boolean
    Get
      If chkAlarm.CheckState = CheckState.Checked Then
        Return True
      Else
        Return False
      End If

    End Get
  End Property


#End Region

  Private Sub PopulateUI()

    Try


      ' Loads the contacts currently attached to the activity and shows them as text. They also
      ' become the preselection for the contact picker.
      ContactList = Activities.GetContacts(Me.HostFramework, Me.activity)
      txtAttachedContacts.Text = AttachedToText(ContactList)

      calDate.Value = Me.activity.StartTime
      CalcboTime.Value = Me.activity.StartTime

      ' For example, a 10:00 to 10:30:30 activity gives 30.5 minutes, and the box shows "31 Min"
      ' because the minutes are rounded up.
      TotalTimeSpan = Me.activity.EndTime - Me.activity.StartTime
      cboDurationValue.Text = System.Math.Ceiling(TotalTimeSpan.TotalMinutes).ToString + " Min"

      ' Runs after the duration text is set. If that assignment raises TextChanged, the handler
      ' stores the rounded 31 minutes, and this line puts back the exact 30 minutes 30 seconds.
      DurationTimeSpan = TotalTimeSpan


      ' Runs after the activity's start was copied, so the date box ends on today's date while the
      ' time box keeps the activity's start time.
      calDate.Value = Now.Date

      cboType.DataSource = Me.HostFramework.Activities.GetActivityTypes(False)
      cboPriority.DataSource = Me.HostFramework.Activities.GetActivityPriorities(True)

      ' Each alarm value is a number of minutes matching its label, for example 1440 for one day
      ' and 43200 for 30 days, with -1 meaning no alarm.
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(-1, "No Alarm"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(5, "5 minutes"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(10, "10 minutes"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(15, "15 minutes"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(30, "30 minutes"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(60, "1 hour"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(1440, "1 day"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(7200, "5 days"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(10080, "7 days"))
      cboAlarm.Items.Add(New Utilities.Objects.ObjectNamed(43200, "30 days"))
      cboAlarm.SelectedIndex = 0


    Catch ex As Exception
      Utilities.LogError.Write(ex, "PopulateUI")
    End Try

  End Sub

  ''' <summary>
  ''' Builds "Last, First [Company]" for each contact and joins the entries with "; ". A missing
  ''' part is left out, but the comma after the last name is always written. A Nothing list gives an
  ''' empty string. If an error occurs, it is logged and the text built so far is returned.
  ''' </summary>
  Public Function AttachedToText(ByVal cContactList As Act.Framework.Contacts.ContactList) As String

    Dim returnValue As String = String.Empty

    Try
      If cContactList IsNot Nothing Then
        For Each contact As Act.Framework.Contacts.Contact In cContactList

          ' A separator is added only before the second and later entries, so the result never
          ' starts with "; ".
          If returnValue <> String.Empty Then
            returnValue += "; "
          End If

          If contact.LastName <> Nothing Then
            returnValue += contact.LastName.ToString.Trim
          End If

          returnValue += ", "
          If contact.FirstName <> Nothing Then
            returnValue += contact.FirstName.ToString.Trim
          End If
          If contact.Company <> Nothing Then
            returnValue += " [" + contact.Company.ToString.Trim + "]"
          End If

        Next
      End If
    Catch ex As Exception
      Utilities.LogError.Write(ex, "AttachedToText")
    End Try

    Return returnValue

  End Function

#Region "Internals SetPanelTitle"
  ''' <summary>
  ''' Sets the caption of the main panel.
  ''' </summary>
  Friend Sub SetPanelTitle(ByVal PanelText As String)
    pnlMain.Text = PanelText
  End Sub
#End Region

  ''' <summary>
  ''' Setting DialogResult to OK is how the caller tells "Change" apart from closing the form in any
  ''' other way.
  ''' </summary>
  Private Sub uiBtnReschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
    ' To handle "Change" button click

    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()

  End Sub

  ''' <summary>
  ''' Closes without setting OK, so a caller using ShowDialog gets Cancel.
  ''' </summary>
  Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
    ' To handle "Cancel" button click
    Me.Close()
  End Sub

#Region "check box checked changed"

  Private Sub chkContact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkContact.CheckedChanged
    ' To handle enable/disable control by checkbox state
    UiBbtnContacts.Enabled = chkContact.Checked
    txtAttachedContacts.Enabled = chkContact.Checked

    SetOKState()

  End Sub

  Private Sub chkDuration_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDuration.CheckedChanged
    ' To handle enable/disable control by checkbox state
    cboDurationValue.Enabled = chkDuration.Checked


    SetOKState()

  End Sub


  Private Sub chkDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
    ' To handle enable/disable control by checkbox state
    calDate.Enabled = chkDate.Checked
    CalcboTime.Enabled = chkDate.Checked

    SetOKState()

  End Sub


  Private Sub chkType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkType.CheckedChanged
    ' To handle enable/disable control by checkbox state
    cboType.Enabled = chkType.Checked
    SetOKState()
  End Sub


  Private Sub chkPriority_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPriority.CheckedChanged
    ' To handle enable/disable control by checkbox state
    cboPriority.Enabled = chkPriority.Checked
    SetOKState()
  End Sub


  Private Sub chkRegarding_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegarding.CheckedChanged
    ' To handle enable/disable control by checkbox state
    txtRegarding.Enabled = chkRegarding.Checked
    SetOKState()
  End Sub


  Private Sub chkLocation_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocation.CheckedChanged
    ' To handle enable/disable control by checkbox state
    txtLocation.Enabled = chkLocation.Checked
    SetOKState()
  End Sub


  Private Sub chkAlarm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlarm.CheckedChanged
    ' To handle enable/disable control by checkbox state
    cboAlarm.Enabled = chkAlarm.Checked
    SetOKState()
  End Sub

  ''' <summary>
  ''' Every check box handler calls this method, so the button state always follows the latest box
  ''' change.
  ''' </summary>
  Private Sub SetOKState()
    ' TO enable and disable "Change" button
    ' It is disabled if no check box is checked

    Try
      If chkContact.CheckState = CheckState.Checked _
      Or chkDate.CheckState = CheckState.Checked _
      Or chkDuration.CheckState = CheckState.Checked _
      Or chkType.CheckState = CheckState.Checked _
      Or chkPriority.CheckState = CheckState.Checked _
      Or chkRegarding.CheckState = CheckState.Checked _
      Or chkLocation.CheckState = CheckState.Checked _
      Or chkAlarm.CheckState = CheckState.Checked Then
        uiBtnOK.Enabled = True
      Else
        uiBtnOK.Enabled = False
      End If

    Catch ex As Exception
      Utilities.LogError.Write(ex, "SetOKState")
    End Try
  End Sub

#End Region

  Private Sub UiBbtnContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBbtnContacts.Click
    ' To open "ContactPicker" dialog
    ' To select contacts as selected by previous activity

    txtAttachedTo_ButtonClick()
  End Sub


  ''' <summary>
  ''' Opens the contact picker over the whole database sorted by last name and then first name, with
  ''' the current list preselected. Picking at least one contact is required. Cancelling keeps the
  ''' previous list, and the text box is refreshed either way.
  ''' </summary>
  Private Sub txtAttachedTo_ButtonClick()

    Try

      ' Both descriptors are needed for the two-level sort built below.
      Dim lastNameDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _
                                HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
      Dim firstNameDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _
                                     HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)


      ' Create the array of sort criteria. In this case we will create an array of 2 
      ' to represent both the lastName and firstName descriptors.
      Dim criterias() As Act.Shared.Collections.SortCriteria
      criterias = New Act.Shared.Collections.SortCriteria() { _
                  New Act.Shared.Collections.SortCriteria(lastNameDescriptor, System.ComponentModel.ListSortDirection.Ascending), _
                  New Act.Shared.Collections.SortCriteria(firstNameDescriptor, System.ComponentModel.ListSortDirection.Ascending)}

      ' Use these criteria in the call to GetContacts to return a contact list that is already sorted for us
      Using DialogObject As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(criterias), ContactList)
      DialogObject.SelectedContactRequired = True

      If DialogObject.ShowDialog = Windows.Forms.DialogResult.OK Then
        ' The picker's selection replaces the whole list instead of being merged into it.
        ContactList = DialogObject.SelectedContacts
      End If
      End Using

      txtAttachedContacts.Text = AttachedToText(ContactList)


    Catch ex As Exception
      Utilities.LogError.Write(ex, "txtContact_ButtonClick")

    End Try

  End Sub

  Private Sub cboDurationValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDurationValue.TextChanged

    ' Any typed or listed text reaches this line. If nothing numeric is left after stripping,
    ' the earlier duration is kept.
    Dim DurationTime As Integer
    If Not Integer.TryParse(Utilities.Strings.StripNonNumeric(cboDurationValue.Text), DurationTime) Then Return

    ' Minutes over 59 are carried into hours, so "90 Min" gives 1 hour 30 minutes.
    DurationTimeSpan = New TimeSpan(0, DurationTime, 0)

  End Sub

End Class
