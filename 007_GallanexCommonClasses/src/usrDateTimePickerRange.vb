' Provides a Windows Forms user control for choosing a start and end date-time pair, with a date
' picker and a half-hour time combo for each end, plus a duration combo that also accepts typed
' text. Control events feed StartDateTime and EndDateTime. Those setters write the value back into
' the controls with every handler detached, then refresh the duration text and reattach the
' handlers, so one edit does not re-enter the setters. Picking or typing a duration sets the end
' to the start plus that many minutes, and an end earlier than the start is refused with a
' message. The constructor attaches none of the change handlers, so they run only after AddHandles
' is called or a date setter has changed its value; only the end-time drop-down handler is wired
' permanently.
Imports System.Threading
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Utilities

Public Class usrDateTimePickerRange

    ''' <summary>
    ''' None is 0 and Top is 2; ShowLabels handles only these two, so any other number leaves the
    ''' layout unchanged.
    ''' </summary>
    Enum LabelPostions
        None
        Top = 2
    End Enum


    ''' <summary>
    ''' Being Friend, these fields can be assigned from elsewhere in the assembly, which skips the
    ''' control refresh, the duration update and the end-before-start check that the setters
    ''' perform. Both start as the default DateTime, which UpdateDuration treats as not set.
    ''' </summary>
    Friend _StartDateTime As DateTime
    Friend _EndDateTime As DateTime

    Public Property StartDateTime() As DateTime
        Get
            Return _StartDateTime
        End Get
        Set(ByVal value As DateTime)
            ' No comparison with EndDateTime is made here, so the start may move past the end.
            If _StartDateTime <> value Then
                _StartDateTime = value
                ' Handlers are detached before the picker and combo are written, otherwise their
                ' change events would call back into this setter. AddHandles at the end always
                ' reattaches them, even if they were not attached before.
                RemoveHandles()
                dtPickerStartTime.Value = value.Date
                ' Uses the culture's short time pattern, the same format that getMinuteItem uses
                ' for list labels.
                cboStartTime.Text = value.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
                UpdateDuration()
                AddHandles()
            End If
        End Set
    End Property

    Public Property EndDateTime() As DateTime
        Get
            Return _EndDateTime
        End Get
        Set(ByVal value As DateTime)
            If _EndDateTime <> value Then
                ' A value before the start is not stored and the old _EndDateTime stays. The steps
                ' below run either way, so a refused end is written back into the picker and
                ' combo, undoing the user's entry.
                If value < StartDateTime Then
                    MessageBox.Show("End date can not be before start date.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    _EndDateTime = value
                End If
                RemoveHandles()
                dtPickerEndTime.Value = _EndDateTime.Date
                cboEndTime.Text = _EndDateTime.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
                UpdateDuration()
                AddHandles()
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no backing field; the check box itself holds the value.
    ''' </summary>
    Public Property UseBanner() As Boolean
        Get
            Return chkUseBanner.Checked
        End Get
        Set(ByVal value As Boolean)
            chkUseBanner.Checked = value
        End Set
    End Property

    'ACT original standard bind
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("ACT!")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    Dim _ACTField As String = "ACTIVITY StartTime-EndTime"

    ''' <summary>
    ''' The Editor attribute makes the property grid use the named UITypeEditor to edit this string.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), _
      System.ComponentModel.Browsable(True), System.ComponentModel.Category("ACT!")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    Dim _ACTSecurity As String = String.Empty


    ''' <summary>
    ''' The end-time list stays empty here and is filled by cboEndTime_DropDown each time it opens.
    ''' ValueMember and DisplayMember point at the Value and Name of the ObjectNamed items built by
    ''' getMinuteItem and getDurationItem.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.BackColor = Color.Transparent

        'Load the times combo box
        cboStartTime.ValueMember = "Value"
        cboStartTime.DisplayMember = "Name"
        cboEndTime.ValueMember = "Value"
        cboEndTime.DisplayMember = "Name"

        cboDuration.ValueMember = "Value"
        cboDuration.DisplayMember = "Name"

        ' Counts minutes since midnight from 0 to 1410 in steps of 30, giving 48 entries; 1440 is
        ' excluded, so the last entry is 23:30.
        Dim minutes As Integer = 0
        ' load times combos with 30 minute increments
        Do While minutes < 60 * 24
            cboStartTime.Items.Add(getMinuteItem(minutes))
            minutes += 30
        Loop

        '0:05 = 0 minute duration
        cboDuration.Items.Add(getDurationItem(0))
        cboDuration.Items.Add(getDurationItem(5))
        cboDuration.Items.Add(getDurationItem(10))
        cboDuration.Items.Add(getDurationItem(15))
        cboDuration.Items.Add(getDurationItem(20))
        cboDuration.Items.Add(getDurationItem(30))
        cboDuration.Items.Add(getDurationItem(45))
        cboDuration.Items.Add(getDurationItem(60))
        cboDuration.Items.Add(getDurationItem(120))
        cboDuration.Items.Add(getDurationItem(180))
        cboDuration.Items.Add(getDurationItem(240))
        ' From here the entries are whole days at 1440 minutes each, so getDurationItem labels
        ' 1440 as "1 days " and 2880 as "2 days ".
        cboDuration.Items.Add(getDurationItem(60 * 24))
        cboDuration.Items.Add(getDurationItem(2 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(3 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(4 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(5 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(6 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(7 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(8 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(9 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(10 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(11 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(12 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(13 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(15 * (60 * 24)))
        cboDuration.Items.Add(getDurationItem(30 * (60 * 24)))

    End Sub

    ''' <summary>
    ''' Because RemoveHandles runs first, repeated calls never attach a handler twice.
    ''' </summary>
    Public Sub AddHandles()
        'When setting the start date we don't want the change event for time and date to fire.
        'Do not put code in this change events.

        'just removing and AddHandling to remove all possible
        RemoveHandles()


        ' Both SelectedIndexChanged and SelectedValueChanged are wired for each time combo, so one
        ' pick runs two handlers that compute the same value. The setter's equality check turns
        ' the second assignment into a no-op.
        AddHandler cboStartTime.SelectedIndexChanged, AddressOf cboStartTime_SelectedIndexChanged
        AddHandler cboEndTime.SelectedIndexChanged, AddressOf cboEndTime_SelectedIndexChanged

        AddHandler cboStartTime.SelectedValueChanged, AddressOf cboStartTime_SelectedValueChanged
        AddHandler cboEndTime.SelectedValueChanged, AddressOf cboEndTime_SelectedValueChanged

        AddHandler cboEndTime.Validating, AddressOf cboEndTime_Validating
        AddHandler cboStartTime.Validating, AddressOf cboStartTime_Validating

        AddHandler dtPickerStartTime.ValueChanged, AddressOf dtPickerStartTime_ValueChanged
        AddHandler dtPickerEndTime.ValueChanged, AddressOf dtPickerEndTime_ValueChanged

        AddHandler cboDuration.Validating, AddressOf cboDuration_Validating
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Removing a handler that is not attached has no effect, so this may run before AddHandles has
    ''' ever been called.
    ''' </summary>
    Public Sub RemoveHandles()
        RemoveHandler cboStartTime.SelectedIndexChanged, AddressOf cboStartTime_SelectedIndexChanged
        RemoveHandler cboEndTime.SelectedIndexChanged, AddressOf cboEndTime_SelectedIndexChanged

        RemoveHandler cboStartTime.SelectedValueChanged, AddressOf cboStartTime_SelectedValueChanged
        RemoveHandler cboEndTime.SelectedValueChanged, AddressOf cboEndTime_SelectedValueChanged

        RemoveHandler cboEndTime.Validating, AddressOf cboEndTime_Validating
        RemoveHandler cboStartTime.Validating, AddressOf cboStartTime_Validating

        RemoveHandler dtPickerStartTime.ValueChanged, AddressOf dtPickerStartTime_ValueChanged
        RemoveHandler dtPickerEndTime.ValueChanged, AddressOf dtPickerEndTime_ValueChanged

        RemoveHandler cboDuration.Validating, AddressOf cboDuration_Validating
        RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' None hides every label and packs the fields into two rows; it does not resize the control or
    ''' change which fields are shown. Top resizes the control to 365 by 90, places a label above
    ''' each field and reapplies the ShowDuration, ShowUseBanner and ShowEndDate flags.
    ''' </summary>
    Private Sub ShowLabels(ByVal Postion As LabelPostions)
        Select Case Postion

            Case LabelPostions.None
                Me.lblStartDate.Visible = False
                Me.lblEndDate.Visible = False
                Me.lblStartTime.Visible = False
                Me.lblEndTime.Visible = False
                Me.lblDuration.Visible = False
                Me.dtPickerStartTime.Location = New System.Drawing.Point(5, 0)
                Me.dtPickerEndTime.Location = New System.Drawing.Point(5, 25)
                Me.cboStartTime.Location = New System.Drawing.Point(135, 0)
                Me.cboEndTime.Location = New System.Drawing.Point(135, 25)
                Me.cboDuration.Location = New System.Drawing.Point(235, 0)
                Me.chkUseBanner.Location = New System.Drawing.Point(235, 28)

            Case LabelPostions.Top
                Me.Size = New System.Drawing.Point(365, 90)
                Me.lblStartDate.Visible = True
                Me.lblEndDate.Visible = True
                Me.lblDuration.Visible = ShowDuration
                Me.cboDuration.Visible = ShowDuration
                Me.chkUseBanner.Visible = ShowUseBanner
                Me.lblEndDate.Visible = ShowEndDate
                Me.dtPickerEndTime.Visible = ShowEndDate
                Me.lblEndTime.Visible = ShowEndDate
                Me.cboEndTime.Visible = ShowEndDate

                Me.lblStartDate.Location = New System.Drawing.Point(2, 0)
                Me.dtPickerStartTime.Location = New System.Drawing.Point(2, 16)
                Me.lblStartTime.Location = New System.Drawing.Point(112, 0)
                Me.cboStartTime.Location = New System.Drawing.Point(112, 16)
                Me.lblDuration.Location = New System.Drawing.Point(210, 0)
                Me.cboDuration.Location = New System.Drawing.Point(210, 16)

                Me.lblEndDate.Location = New System.Drawing.Point(2, 45)
                Me.dtPickerEndTime.Location = New System.Drawing.Point(2, 60)
                Me.lblEndTime.Location = New System.Drawing.Point(110, 45)
                Me.cboEndTime.Location = New System.Drawing.Point(110, 60)
                Me.chkUseBanner.Location = New System.Drawing.Point(210, 60)

        End Select
    End Sub

    ''' <summary>
    ''' Acts only when SelectedItem is Nothing, as with free-typed text; a picked entry goes through
    ''' cboDuration_SelectedIndexChanged instead.
    ''' </summary>
    Private Sub cboDuration_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If CType(sender, ComboBox).SelectedItem Is Nothing Then
                ' When StripNonNumeric leaves nothing, for example in an empty box, the duration
                ' counts as zero and the end is set equal to the start.
                If Utilities.Strings.StripNonNumeric(CType(sender, ComboBox).Text) = String.Empty Then
                    EndDateTime = StartDateTime
                Else
                    ' Each number takes the unit letter after it: H is hours, D is days, otherwise
                    ' minutes, and the parts are added, so "1 hours 30 minutes" gives 90. Negative
                    ' results are clamped to 0, so this path never places the end before the start.
                    Dim minutes As Integer = getTypedMinutes(CType(sender, ComboBox).Text)
                    If minutes < 0 Then
                        minutes = 0
                    End If
                    EndDateTime = StartDateTime.AddMinutes(minutes)
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "cboDuration_Validating")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the item's minute Value to the start, so with a start at 09:00 the item for 120 gives
    ''' an end of 11:00. A Nothing SelectedItem throws on the late-bound read, and the error is only
    ''' logged.
    ''' </summary>
    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            EndDateTime = StartDateTime.AddMinutes(CType(sender, ComboBox).SelectedItem.value)
        Catch ex As Exception
            LogError.Write(ex, "cboDuration_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the start's date and replaces its time with the item's minutes since midnight. For
    ''' example, item 570 on a start of 14:00 gives 09:30 on the same day.
    ''' </summary>
    Private Sub cboStartTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            StartDateTime = StartDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Utilities.Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way on EndDateTime's date. While no end has been set, that date is the
    ''' default minimum date, so once a start exists the result lies before it and the setter
    ''' refuses it.
    ''' </summary>
    Private Sub cboEndTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            EndDateTime = EndDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Utilities.Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboStartTime_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            StartDateTime = StartDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Utilities.Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_SelectedValueChanged")
        End Try
    End Sub
    Private Sub cboEndTime_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            EndDateTime = EndDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Utilities.Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_SelectedValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' ValidateTime only rewrites the combo text and assigns neither date property, so
    ''' UpdateDuration shows the stored values, not the typed text.
    ''' </summary>
    Private Sub cboStartTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ValidateTime(CType(sender, ComboBox))
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_Validating")
        End Try
    End Sub
    Private Sub cboEndTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ValidateTime(CType(sender, ComboBox))
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_Validating")
        End Try
    End Sub

    ''' <summary>
    ''' When a duration entry is selected and the end fields are hidden, the end moves with the
    ''' start to keep that duration. Otherwise only the start moves.
    ''' </summary>
    Private Sub dtPickerStartTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If cboDuration.SelectedItem IsNot Nothing Then
                Dim minutes As Integer = 0
                minutes = CType(CType(cboDuration.SelectedItem, Utilities.Objects.ObjectNamed).Value, Integer)
                ' Adds the time of day already held to the picked day, so a start at 09:30 stays
                ' at 09:30 on the new day.
                StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
                If ShowEndDate = False Then
                    EndDateTime = StartDateTime.AddMinutes(minutes)
                End If
            Else
                'must be a task
                StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
            End If
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "dtPickerStartTime_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Combines the picked day with the end's current time of day. The value passes through the
    ''' EndDateTime setter, so a day before the start is refused.
    ''' </summary>
    Private Sub dtPickerEndTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            EndDateTime = dtPickerEndTime.Value + EndDateTime.TimeOfDay
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "dtPickerEndTime_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The list is rebuilt on every open so the choices follow the current start. This handler is
    ''' wired with Handles, so RemoveHandles never detaches it.
    ''' </summary>
    Private Sub cboEndTime_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEndTime.DropDown
        Try
            cboEndTime.Items.Clear()
            'is this an all day time?  if so don't limit the start and end time
            If StartDateTime.Date = EndDateTime.Date Then
                ' If no start item is selected, this late-bound read throws, the error is logged
                ' and the list stays empty.
                Dim minutes As Integer = cboStartTime.SelectedItem.value
                Do While minutes < 60 * 24
                    cboEndTime.Items.Add(getMinuteItem(minutes))
                    minutes += 30
                Loop
            Else
                ' On different days every start entry is copied, so any half-hour from 00:00 to
                ' 23:30 can be chosen.
                For Each i In cboStartTime.Items
                    cboEndTime.Items.Add(getMinuteItem(i.value))
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_DropDown")
        End Try
    End Sub

    ''' <summary>
    ''' Expands hand-typed time text by adding a colon, minutes and, in 12-hour cultures, an AM/PM
    ''' marker. It never rejects input, and text of an unhandled length is left as it is.
    ''' </summary>
    Private Sub ValidateTime(ByVal cboTime As ComboBox)
        Try
            ' A short time pattern ending in "tt" marks a 12-hour culture that uses an AM/PM
            ' designator.
            If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                Dim timeText As String = String.Empty


                If cboTime.Text.Length = 1 Then
                    cboTime.Text = cboTime.Text & ":00"
                End If

                ' A lone A or P becomes the full marker. The whole text is upper-cased and every A
                ' is replaced, so "9:30a" becomes "9:30 AM".
                If cboTime.Text.ToUpper.IndexOf("AM") = -1 And cboTime.Text.ToUpper.IndexOf("A") <> -1 Then
                    cboTime.Text = cboTime.Text.ToUpper.Replace("A", " AM")
                End If
                If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("P") <> -1 Then
                    cboTime.Text = cboTime.Text.ToUpper.Replace("P", " PM")
                End If
                ' When no marker was typed, the current clock decides: "9:30" typed at 14:00
                ' becomes "9:30 PM", and typed at 08:00 becomes "9:30 AM".
                If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("AM") = -1 Then
                    If Now.TimeOfDay.Hours >= 12 Then
                        cboTime.Text = cboTime.Text & " PM"
                    Else
                        cboTime.Text = cboTime.Text & " AM"
                    End If

                End If


                ' The length now includes the marker: "9 AM" gives "9:00 AM", "10 AM" gives "10:00
                ' AM", "930PM" gives "9:30PM", "930 PM" gives "9:30 PM" and "1030 PM" gives "10:30
                ' PM".
                If cboTime.Text.ToUpper.IndexOf(":") = -1 Then
                    If cboTime.Text.Length = 4 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) + ":00" + cboTime.Text.Substring(1)
                    ElseIf cboTime.Text.Length = 5 AndAlso cboTime.Text.Substring(2, 1) = " " Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) + ":00" + cboTime.Text.Substring(2)
                    ElseIf cboTime.Text.Length = 5 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) + ":" + cboTime.Text.Substring(1)
                    ElseIf cboTime.Text.Length = 6 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) + ":" + cboTime.Text.Substring(1)
                    ElseIf cboTime.Text.Length = 7 Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) + ":" + cboTime.Text.Substring(2)
                    End If
                End If
            Else
                ' In 24-hour cultures, "9" gives "09:00", "14" gives "14:00", "930" gives "9:30"
                ' and "1430" gives "14:30". Lengths 5 to 7 insert the colon after the first one or
                ' two characters, and other lengths are left unchanged.
                If cboTime.Text.ToUpper.IndexOf(":") = -1 Then
                    If cboTime.Text.Length = 1 Then
                        cboTime.Text = "0" & cboTime.Text & ":00"
                    ElseIf cboTime.Text.Length = 2 Then
                        cboTime.Text = cboTime.Text & ":00"
                    ElseIf cboTime.Text.Length = 3 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) + ":" + cboTime.Text.Substring(1)
                    ElseIf cboTime.Text.Length = 4 Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) + ":" + cboTime.Text.Substring(2)
                    ElseIf cboTime.Text.Length = 5 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) + ":" + cboTime.Text.Substring(1)
                    ElseIf cboTime.Text.Length = 6 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) + ":" + cboTime.Text.Substring(1)
                    ElseIf cboTime.Text.Length = 7 Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) + ":" + cboTime.Text.Substring(2)
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ValidateTime")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the duration text from the days, hours and minutes parts of the span; seconds are
    ''' ignored.
    ''' </summary>
    Private Sub UpdateDuration()
        Try
            'don't set the duration if we have a task
            If EndDateTime <> #12:00:00 AM# And StartDateTime <> #12:00:00 AM# Then
                Dim sDuration As String = String.Empty
                ' For example, a start of 09:00 and an end of 10:30 the next day give "1 days 1
                ' hours 30 minutes", and exactly two hours gives "2 hours ".
                If (EndDateTime - StartDateTime).Days > 0 Then
                    sDuration = (EndDateTime - StartDateTime).Days.ToString & " days "
                End If
                If (EndDateTime - StartDateTime).Hours > 0 Then
                    sDuration = sDuration & (EndDateTime - StartDateTime).Hours.ToString & " hours "
                End If
                If (EndDateTime - StartDateTime).Minutes > 0 Then
                    sDuration = sDuration & (EndDateTime - StartDateTime).Minutes.ToString & " minutes"
                End If
                ' An end before the start makes every part negative, so nothing is appended and
                ' the text reads "0 minutes", as it does for a span under one minute.
                If sDuration = String.Empty Then sDuration = "0 minutes"

                cboDuration.Text = sDuration
            Else
                cboDuration.Text = ""
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateDuration")
        End Try
    End Sub

    ''' <summary>
    ''' The Value is the minute count and the Name uses the same wording as UpdateDuration. TimeSpan
    ''' carries minutes above 59 into hours and days, so 90 gives "1 hours 30 minutes". Returns
    ''' Nothing if construction throws.
    ''' </summary>
    Private Function getDurationItem(ByVal minutes As Integer) As Object
        Try
            Dim dur As TimeSpan = New TimeSpan(0, minutes, 0)
            Dim durString As String = String.Empty
            If dur.Days > 0 Then
                durString = dur.Days.ToString & " days "
            End If
            If dur.Hours > 0 Then
                durString = durString & dur.Hours.ToString & " hours "
            End If
            If dur.Minutes > 0 Then
                durString = durString & dur.Minutes.ToString & " minutes"
            End If
            If durString = String.Empty Then durString = "0 minutes"
            Return New Utilities.Objects.ObjectNamed(minutes, durString)
        Catch ex As Exception
            LogError.Write(ex, "getDurationItem")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The Value is minutes since midnight and the Name is that time today in the short time
    ''' format, so 570 gives the label for 09:30.
    ''' </summary>
    Private Function getMinuteItem(ByVal minutes As Integer) As Object
        Try
            Dim min As TimeSpan = New TimeSpan(0, minutes, 0)
            Return New Utilities.Objects.ObjectNamed(minutes, Now.Date.AddMinutes(minutes).ToShortTimeString)
        Catch ex As Exception
            LogError.Write(ex, "getMinuteItem")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The setter applies visibility at once, and ShowLabels re-reads the flag whenever the Top
    ''' layout is applied; ShowDuration and ShowEndDate follow the same pattern.
    ''' </summary>
    Private _ShowUseBanner As Boolean = True
    <System.ComponentModel.Description("Show/Hide the Use All Day Banner"), System.ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public Property ShowUseBanner() As Boolean
        Get
            Return _ShowUseBanner
        End Get
        Set(ByVal value As Boolean)
            _ShowUseBanner = value
            Me.chkUseBanner.Visible = value
        End Set
    End Property

    Private _ShowDuration As Boolean = True
    <System.ComponentModel.Description("Show/Hide the duration field"), System.ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public _
Property ShowDuration() As Boolean
        Get
            Return _ShowDuration
        End Get
        Set(ByVal value As Boolean)
            _ShowDuration = value
            Me.cboDuration.Visible = value
            Me.lblDuration.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Hiding the end fields also makes dtPickerStartTime_ValueChanged move the end along with the
    ''' start.
    ''' </summary>
    Private _ShowEndDate As Boolean = True
    <System.ComponentModel.Description("Show/Hide the end date and time fields"), System.ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public Property ShowEndDate() As Boolean
        Get
            Return _ShowEndDate
        End Get
        Set(ByVal value As Boolean)
            _ShowEndDate = value
            Me.lblEndDate.Visible = value
            Me.dtPickerEndTime.Visible = value
            Me.lblEndTime.Visible = value
            Me.cboEndTime.Visible = value
        End Set
    End Property


    ''' <summary>
    ''' Top is only the stored default: ShowLabels runs when this setter is assigned, so until then
    ''' the designer layout stays.
    ''' </summary>
    Private _LabelPostions As LabelPostions = LabelPostions.Top
    Public Property ShowLabel() As LabelPostions
        Get
            Return _LabelPostions
        End Get
        Set(ByVal value As LabelPostions)
            _LabelPostions = value
            ShowLabels(value)
        End Set
    End Property

    <System.ComponentModel.Browsable(True), ComponentModel.Category("Custom"), ComponentModel.Description("Starting datetime field")> _
    Public Property ACTFieldStart() As String
        Get
            Return _ACTFieldStart
        End Get
        Set(ByVal value As String)
            _ACTFieldStart = value
        End Set
    End Property
    Dim _ACTFieldStart As String = "ACTIVITY StartTime"

    <System.ComponentModel.Browsable(True), ComponentModel.Category("Custom"), ComponentModel.Description("Ending datetime field")> _
    Public Property ACTFieldEnd() As String
        Get
            Return _ACTFieldEnd
        End Get
        Set(ByVal value As String)
            _ACTFieldEnd = value
        End Set
    End Property
    Dim _ACTFieldEnd As String = "ACTIVITY EndTime"


    ''' <summary>
    ''' Sums every number found in the text, each scaled by the unit letter that follows it, and
    ''' returns whole minutes.
    ''' </summary>
    Private Function getTypedMinutes(ByVal text As String) As Integer
        ' A number with no D, H or M after it uses this factor: 60 if an H appears anywhere,
        ' otherwise 1440 if a D does, otherwise 1. So "1h 30" gives 60 + 1800 = 1860, while "90"
        ' alone gives 90.
        Dim defaultFactor As Integer = 1
        If text.ToUpper.Contains("H") Then
            defaultFactor = 60
        ElseIf text.ToUpper.Contains("D") Then
            defaultFactor = 1440
        End If
        Dim total As Double = 0
        ' Only the first letter after a number counts, after optional spaces, so "2 days" reads as
        ' D and "30 minutes" as M. Val reads a period as the decimal separator in every culture.
        For Each m As Match In Regex.Matches(text.ToUpper, "(-?\d+(?:\.\d+)?)\s*([A-Z]?)")
            Select Case m.Groups(2).Value
                Case "D" : total += Val(m.Groups(1).Value) * 1440
                Case "H" : total += Val(m.Groups(1).Value) * 60
                Case "M" : total += Val(m.Groups(1).Value)
                Case Else : total += Val(m.Groups(1).Value) * defaultFactor
            End Select
        Next
        ' Rounds to the nearest whole minute, with halves going to the even number, so "1.5h"
        ' gives 90 and "2.5" gives 2.
        Return Convert.ToInt32(total)
    End Function
End Class
