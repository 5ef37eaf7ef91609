' A Windows Forms user control for editing a start and end date-time range: each end has a date
' picker and a time combo, and a duration combo shows or sets the span between them. StartDateTime
' and EndDateTime hold the state. Their setters push values into the controls with the event
' handlers detached, recompute the duration text, then reattach the handlers, so property writes
' and control events do not feed back into each other. Every control handler funnels its result
' back through those two setters, and the end setter refuses any value earlier than the start.
' After each recompute, UpdateDuration raises the shared DurationChanged event.
Imports Gallanex.Common.Classes.Objects
Imports System.ComponentModel
Imports System.Threading
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Classes.CustomControls

Public Class usrDateTimePickerRange
    ''' <summary>
    ''' Shared, so a subscriber hears from every instance of the control; the sender argument
    ''' identifies which instance raised it.
    ''' </summary>
    Public Shared Event DurationChanged As EventHandler
    ''' <summary>
    ''' Writing these fields directly skips the setters, so the pickers, combos and duration text
    ''' are not updated.
    ''' </summary>
    Friend _StartDateTime As Date
    Friend _EndDateTime As Date
    Private _ShowUseBanner As Boolean = True
    Private _ShowDuration As Boolean = True
    Private _ShowEndDate As Boolean = True
    Private _LabelPostions As LabelPostions = LabelPostions.Top
    ''' <summary>
    ''' The three ACT strings are only stored and returned by their properties; nothing else in this
    ''' class reads them.
    ''' </summary>
    Private _ACTFieldStart As String = "ACTIVITY StartTime"
    Private _ACTFieldEnd As String = "ACTIVITY EndTime"
    Private _ACTField As String = "ACTIVITY StartTime-EndTime"
    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' ShowLabels handles only these two values; any other value leaves the layout unchanged.
    ''' </summary>
    Public Enum LabelPostions
        None
        Top = 2
    End Enum

    Public Property StartDateTime() As Date
        Get
            Return _StartDateTime
        End Get
        Set(ByVal value As Date)
            ' The early return stops a handler from setting the same value again and redoing the
            ' control refresh.
            If _StartDateTime = value Then Return
            _StartDateTime = value
            ' Handlers are detached while the picker and combo are written, so their change events
            ' do not call back into this setter.
            RemoveHandles()
            dtPickerStartTime.Value = value.Date
            cboStartTime.Text = value.ToString(Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            UpdateDuration()
            AddHandles()
        End Set
    End Property

    Public Property EndDateTime() As Date
        Get
            Return _EndDateTime
        End Get
        Set(ByVal value As Date)
            If _EndDateTime = value Then Return
            ' A rejected value is reported and the old end is kept. The controls are still
            ' refreshed below, so whatever the user picked is rolled back to the stored end.
            If value < StartDateTime Then
                MessageBox.Show("End date can not be before start date.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                _EndDateTime = value
            End If
            RemoveHandles()
            dtPickerEndTime.Value = _EndDateTime.Date
            cboEndTime.Text = _EndDateTime.ToString(Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            UpdateDuration()
            AddHandles()
        End Set
    End Property

    ''' <summary>
    ''' Has no backing field; the checkbox itself holds the value.
    ''' </summary>
    Public Property UseBanner() As Boolean
        Get
            Return chkUseBanner.Checked
        End Get
        Set(ByVal value As Boolean)
            chkUseBanner.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Like UseBanner, this reads and writes the checkbox state directly.
    ''' </summary>
    Public Property IsTimeless() As Boolean
        Get
            Return chkisTimeless.Checked
        End Get
        Set(ByVal value As Boolean)
            chkisTimeless.Checked = value
        End Set
    End Property

    <Category("ACT!"), Browsable(True)> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    ''' <summary>
    ''' The Editor attribute makes the designer open the named UITypeEditor to edit this string.
    ''' </summary>
    <Category("ACT!"), Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    ''' <summary>
    ''' The TypeConverterAttribute makes the property grid use the named converter for this value.
    ''' </summary>
    <Category("Custom"), Browsable(True), TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList)), Description("Starting datetime field")> _
    Public Property ACTFieldStart() As String
        Get
            Return _ACTFieldStart
        End Get
        Set(ByVal value As String)
            _ACTFieldStart = value
        End Set
    End Property

    <Category("Custom"), Browsable(True), TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList)), Description("Ending datetime field")> _
    Public Property ACTFieldEnd() As String
        Get
            Return _ACTFieldEnd
        End Get
        Set(ByVal value As String)
            _ACTFieldEnd = value
        End Set
    End Property

    Public Property ShowLabel() As LabelPostions
        Get
            Return _LabelPostions
        End Get
        Set(ByVal value As LabelPostions)
            ' The layout is applied immediately, not deferred until the next load.
            _LabelPostions = value
            ShowLabels(value)
        End Set
    End Property



    <Category("Custom"), Browsable(True), Description("Show/Hide the Use All Day Banner")> _
    Public Property ShowUseBanner() As Boolean
        Get
            Return _ShowUseBanner
        End Get
        Set(ByVal value As Boolean)
            _ShowUseBanner = value
            ' This visibility is applied again by ShowLabels whenever the Top layout is chosen.
            chkUseBanner.Visible = value
        End Set
    End Property

    <Category("Custom"), Browsable(True), Description("Show/Hide the duration field")> _
    Public Property ShowDuration() As Boolean
        Get
            Return _ShowDuration
        End Get
        Set(ByVal value As Boolean)
            _ShowDuration = value
            cboDuration.Visible = value
            lblDuration.Visible = value
        End Set
    End Property

    <Category("Custom"), Browsable(True), Description("Show/Hide the end date and time fields")> _
    Public Property ShowEndDate() As Boolean
        Get
            Return _ShowEndDate
        End Get
        Set(ByVal value As Boolean)
            _ShowEndDate = value
            lblEndDate.Visible = value
            dtPickerEndTime.Visible = value
            lblEndTime.Visible = value
            cboEndTime.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The start combo gets 48 half-hour slots, and the duration combo gets 26 presets from 0
    ''' minutes to 43200 (30 days). The end combo stays empty until its drop-down opens. No handlers
    ''' are attached here; they start working once AddHandles runs, directly or through either date
    ''' setter.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' DisplayMember and ValueMember let each ObjectNamed item show its text while its
            ' Value holds the minutes.
            cboStartTime.ValueMember = "Value"
            cboStartTime.DisplayMember = "Name"
            cboEndTime.ValueMember = "Value"
            cboEndTime.DisplayMember = "Name"
            cboDuration.ValueMember = "Value"
            cboDuration.DisplayMember = "Name"

            ' Runs for 0, 30, … 1410, which is 48 items, each holding its minutes past midnight.
            For intMinutes As Integer = 0 To 1439 Step 30
                cboStartTime.Items.Add(getMinuteItem(intMinutes))
            Next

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
            cboDuration.Items.Add(getDurationItem(1440))
            cboDuration.Items.Add(getDurationItem(2880))
            cboDuration.Items.Add(getDurationItem(4320))
            cboDuration.Items.Add(getDurationItem(5760))
            cboDuration.Items.Add(getDurationItem(7200))
            cboDuration.Items.Add(getDurationItem(8640))
            cboDuration.Items.Add(getDurationItem(10080))
            cboDuration.Items.Add(getDurationItem(11520))
            cboDuration.Items.Add(getDurationItem(12960))
            cboDuration.Items.Add(getDurationItem(14400))
            cboDuration.Items.Add(getDurationItem(15840))
            cboDuration.Items.Add(getDurationItem(17280))
            cboDuration.Items.Add(getDurationItem(18720))
            cboDuration.Items.Add(getDurationItem(21600))
            cboDuration.Items.Add(getDurationItem(43200))
            Me.BackColor = Color.Transparent

        Catch ex As Exception
            Utilities.LogError.Write(ex, "New usrDateTimePickerRange")
        End Try

    End Sub
    Public Sub AddHandles()
        ' Removing first keeps repeated calls from attaching any handler twice, because removing a
        ' handler that is not attached does nothing.
        RemoveHandles()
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
    ''' None hides every label and packs the inputs into two rows without resizing the control or
    ''' reading the Show flags. Top resizes the control and restores visibility from ShowDuration,
    ''' ShowUseBanner and ShowEndDate.
    ''' </summary>
    Private Sub ShowLabels(Postion As LabelPostions)
        Select Case Postion
            Case LabelPostions.None
                lblStartDate.Visible = False
                lblEndDate.Visible = False
                lblStartTime.Visible = False
                lblEndTime.Visible = False
                lblDuration.Visible = False
                dtPickerStartTime.Location = New Point(5, 0)
                dtPickerEndTime.Location = New Point(5, 25)
                cboStartTime.Location = New Point(135, 0)
                cboEndTime.Location = New Point(135, 25)
                cboDuration.Location = New Point(235, 0)
                chkUseBanner.Location = New Point(235, 28)

            Case LabelPostions.Top
                Me.Size = New Point(365, 90)
                lblStartDate.Visible = True
                lblEndDate.Visible = True
                lblDuration.Visible = ShowDuration
                cboDuration.Visible = ShowDuration
                chkUseBanner.Visible = ShowUseBanner
                ' This overrides the True set two lines above, so the end-date label follows
                ' ShowEndDate.
                lblEndDate.Visible = ShowEndDate
                dtPickerEndTime.Visible = ShowEndDate
                lblEndTime.Visible = ShowEndDate
                cboEndTime.Visible = ShowEndDate
                lblStartDate.Location = New Point(2, 0)
                dtPickerStartTime.Location = New Point(2, 16)
                lblStartTime.Location = New Point(112, 0)
                cboStartTime.Location = New Point(112, 16)
                lblDuration.Location = New Point(210, 0)
                cboDuration.Location = New Point(210, 16)
                lblEndDate.Location = New Point(2, 45)
                dtPickerEndTime.Location = New Point(2, 60)
                lblEndTime.Location = New Point(110, 45)
                cboEndTime.Location = New Point(110, 60)
                chkUseBanner.Location = New Point(210, 60)
        End Select
    End Sub

    Private Sub cboDuration_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Only typed text is parsed here; a picked preset is handled by
            ' cboDuration_SelectedIndexChanged.
            If CType(sender, ComboBox).SelectedItem Is Nothing Then
                If Utilities.Strings.StripNonNumeric(CType(sender, ComboBox).Text) = String.Empty Then
                    ' Text with no digits is treated as a zero-length range.
                    EndDateTime = StartDateTime
                Else
                    Dim Mintues As Integer = 0
                    ' A unit is read from the letter after each number: H multiplies by 60 and D by
                    ' 1440, otherwise the number is minutes, and the parts are added. E.g. "2 hours"
                    ' is 120 and "3 days" is 4320. Negative results are clamped to zero.
                    Mintues = getTypedMinutes(CType(sender, ComboBox).Text)
                    If Mintues < 0 Then Mintues = 0
                    EndDateTime = StartDateTime.AddMinutes(Mintues)
                End If
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboDuration_Validating")
        End Try
    End Sub

    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The preset's Value is added to the start, so picking "2 hours " ends the range 120
            ' minutes after it. With no item selected the lookup throws, and the error is logged.
            EndDateTime = StartDateTime.AddMinutes(CType(sender, ComboBox).SelectedItem.value)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboDuration_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboStartTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Keeps the start date and replaces its time of day with the item's minutes, so item
            ' 570 gives 09:30. The end is not moved.
            StartDateTime = StartDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboStartTime_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboEndTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            EndDateTime = EndDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboEndTime_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Fires for the same selection as SelectedIndexChanged; the second assignment matches the
    ''' stored value, so the setter returns early.
    ''' </summary>
    Private Sub cboStartTime_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            StartDateTime = StartDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboStartTime_SelectedValueChanged")
        End Try
    End Sub

    Private Sub cboEndTime_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The result goes through the EndDateTime setter, so an end time earlier than the
            ' start is refused and the combo is reset.
            EndDateTime = EndDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboEndTime_SelectedValueChanged")
        End Try
    End Sub

    Private Sub cboStartTime_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' ValidateTime normalizes the typed text and assigns StartDateTime; if parsing fails,
            ' it restores the combo text instead.
            ValidateTime(CType(sender, ComboBox), True)
            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboStartTime_Validating")
        End Try
    End Sub

    Private Sub cboEndTime_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ValidateTime(CType(sender, ComboBox), False)
            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboEndTime_Validating")
        End Try
    End Sub

    Private Sub dtPickerStartTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' With a preset duration selected, only the start date moves, and the end follows by
            ' the preset minutes only while the end fields are hidden.
            If Not cboDuration.SelectedItem Is Nothing Then
                Dim dblDuration As Integer = 0
                dblDuration = CInt(CType(cboDuration.SelectedItem, ObjectNamed).Value)
                StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
                If Not ShowEndDate Then EndDateTime = StartDateTime.AddMinutes(dblDuration)
            Else
                Dim dblDuration As Integer = 0
                ' With no preset selected, the current span in minutes is kept, and both ends move
                ' to the new date. For example, a start of 09:00 and an end of 11:00 on day D,
                ' moved to day D+2, give a 120-minute span and both ends land on D+2.
                dblDuration = CInt((EndDateTime - StartDateTime).TotalMinutes)
                ' The test is true only when the stored span is negative. In that case the end is
                ' assigned first; otherwise the start goes first, so the end setter checks the new
                ' end against the new start.
                If (dtPickerStartTime.Value + StartDateTime.TimeOfDay).AddMinutes(dblDuration) < (dtPickerStartTime.Value + StartDateTime.TimeOfDay) Then
                    EndDateTime = (dtPickerStartTime.Value + StartDateTime.TimeOfDay).AddMinutes(dblDuration)
                    StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
                Else
                    StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
                    EndDateTime = (dtPickerStartTime.Value + StartDateTime.TimeOfDay).AddMinutes(dblDuration)
                End If
            End If

            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "dtPickerStartTime_ValueChanged")
        End Try
    End Sub

    Private Sub dtPickerEndTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Takes the picked date and keeps the current end time of day. An end before the start
            ' is refused by the setter, which resets the picker.
            EndDateTime = dtPickerEndTime.Value + EndDateTime.TimeOfDay
            UpdateDuration()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "dtPickerEndTime_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Wired with Handles, so it runs even before AddHandles. The list is rebuilt on each open.
    ''' </summary>
    Private Sub cboEndTime_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEndTime.DropDown
        Try
            cboEndTime.Items.Clear()
            ' On a same-day range, the list starts at the start's time and steps by 30 minutes
            ' until midnight. A start at 09:15 gives 555, 585, … up to 1425 (23:45).
            If StartDateTime.Date = EndDateTime.Date Then
                Dim intMinutes As Integer = (StartDateTime.Hour * 60) + (StartDateTime.Minute)
                While intMinutes < 1440
                    cboEndTime.Items.Add(getMinuteItem(intMinutes))
                    intMinutes += 30
                End While
            Else
                ' For ranges spanning days, all 48 half-hour slots are copied from the start
                ' combo.
                For Each Item In cboStartTime.Items
                    cboEndTime.Items.Add(getMinuteItem(Item.value))
                Next
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboEndTime_DropDown")
        End Try
    End Sub

    Private Sub ValidateTime(ByVal cboTime As ComboBox, ByVal StartTime As Boolean)
        Try
            'We need to check the user pc for the short time string to determine how to format the pickers
            If Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                'For those 12 hour countries....sigh!
                Dim strLastChar As String = String.Empty

                'Let's deal with people first typing "7:00 PM" and then making changes
                If Len(cboTime.Text) = 1 Then cboTime.Text = cboTime.Text & ":00"

                ' Replace changes every "A" in the upper-cased text, so "7:00a" becomes "7:00 AM".
                If cboTime.Text.ToUpper.IndexOf("AM") = -1 And cboTime.Text.ToUpper.IndexOf("A") <> -1 Then
                    cboTime.Text = cboTime.Text.ToUpper.Replace("A", " AM")
                End If
                If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("P") <> -1 Then
                    cboTime.Text = cboTime.Text.ToUpper.Replace("P", " PM")
                End If

                ' With no designator typed, the current clock decides AM or PM, so "7:00" typed
                ' after noon becomes "7:00 PM".
                If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("AM") = -1 Then
                    If Now.TimeOfDay.Hours >= 12 Then
                        cboTime.Text &= " PM"
                    Else
                        cboTime.Text &= " AM"
                    End If
                End If
                ' Without a colon, the length picks where one goes. "7 PM" becomes "7:00 PM", "10
                ' PM" becomes "10:00 PM", "730 PM" becomes "7:30 PM", and "1030 PM" becomes "10:30
                ' PM".
                If cboTime.Text.ToUpper.IndexOf(":") = -1 Then
                    If Len(cboTime.Text) = 4 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) & ":00" & cboTime.Text.Substring(1)
                    ElseIf Len(cboTime.Text) = 5 AndAlso cboTime.Text.Substring(2, 1) = " " Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) & ":00" & cboTime.Text.Substring(2)
                    ElseIf Len(cboTime.Text) = 5 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) & ":" & cboTime.Text.Substring(1)
                    ElseIf Len(cboTime.Text) = 6 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) & ":" & cboTime.Text.Substring(1)
                    ElseIf Len(cboTime.Text) = 7 Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) & ":" & cboTime.Text.Substring(2)
                    End If
                End If
            Else
                ' In 24-hour cultures, "9" becomes "09:00", "14" becomes "14:00", "930" becomes
                ' "9:30" and "1430" becomes "14:30". Other lengths are left for the parser.
                If cboTime.Text.ToUpper.IndexOf(":") = -1 Then
                    If Len(cboTime.Text) = 1 Then
                        cboTime.Text = "0" & cboTime.Text & ":00"
                    ElseIf Len(cboTime.Text) = 2 Then
                        cboTime.Text = cboTime.Text & ":00"
                    ElseIf Len(cboTime.Text) = 3 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) & ":" & cboTime.Text.Substring(1)
                    ElseIf Len(cboTime.Text) = 4 Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) & ":" & cboTime.Text.Substring(2)
                    ElseIf Len(cboTime.Text) = 5 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) & ":" & cboTime.Text.Substring(1)
                    ElseIf Len(cboTime.Text) = 6 Then
                        cboTime.Text = cboTime.Text.Substring(0, 1) & ":" & cboTime.Text.Substring(1)
                    ElseIf Len(cboTime.Text) = 7 Then
                        cboTime.Text = cboTime.Text.Substring(0, 2) & ":" & cboTime.Text.Substring(2)
                    End If
                End If
            End If
            If StartTime Then
                ' The text is parsed as a time on a fixed day, and that day's midnight is
                ' subtracted, which leaves minutes since midnight: "2:15 PM" gives 855. Those
                ' minutes are added to the stored date, so only the time of day changes.
                StartDateTime = StartDateTime.Date.AddMinutes((Convert.ToDateTime("12/12/2012 " & cboTime.Text) - Convert.ToDateTime("12/12/2012 ")).TotalMinutes)
            Else
                EndDateTime = EndDateTime.Date.AddMinutes((Convert.ToDateTime("12/12/2012 " & cboTime.Text) - Convert.ToDateTime("12/12/2012 ")).TotalMinutes)
            End If
        Catch ex As Exception
            ' When the text can't be parsed, the error is logged, the property keeps its old
            ' value and the combo is set back to that value.
            Utilities.LogError.Write(ex, "ValidateTime")
            ' Detached so that writing the old time back does not run the selection handlers
            ' again.
            RemoveHandles()
            If StartTime Then
                cboTime.Text = StartDateTime.ToString(Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            Else
                cboTime.Text = EndDateTime.ToString(Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            End If
            AddHandles()
        End Try
    End Sub

    Private Sub UpdateDuration()
        Try
            ' An inverted range leaves the duration text as it is, but the event below is still
            ' raised.
            If EndDateTime < StartDateTime Then
            ElseIf EndDateTime <> Date.MinValue And StartDateTime <> Date.MinValue Then
                Dim strDuration As String = String.Empty

                ' Only whole days, hours and minutes appear; seconds are dropped. A 1-day, 2-hour,
                ' 30-minute span reads "1 days 2 hours 30 minutes". The format matches
                ' getDurationItem, so a preset span shows the same text as its item.
                If (EndDateTime - StartDateTime).Days > 0 Then strDuration &= (EndDateTime - StartDateTime).Days.ToString & " days "
                If (EndDateTime - StartDateTime).Hours > 0 Then strDuration &= (EndDateTime - StartDateTime).Hours.ToString & " hours "
                If (EndDateTime - StartDateTime).Minutes > 0 Then strDuration &= (EndDateTime - StartDateTime).Minutes.ToString & " minutes"

                If strDuration = String.Empty Then strDuration = "0 minutes"

                cboDuration.Text = strDuration
            Else
                cboDuration.Text = ""
            End If

            RaiseEvent DurationChanged(Me, New EventArgs)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "UpdateDuration")
        End Try
    End Sub

    ''' <summary>
    ''' Has no declared return type, so it returns Object: an ObjectNamed whose Value is the
    ''' minutes, or Nothing after a logged error. 1440 yields "1 days " and 90 would yield "1 hours
    ''' 30 minutes".
    ''' </summary>
    Private Function getDurationItem(ByVal minutes As Integer)
        Try
            Dim timeDuration As TimeSpan = New TimeSpan(0, minutes, 0)
            Dim strText As String = String.Empty
            If timeDuration.Days > 0 Then strText &= timeDuration.Days.ToString & " days "
            If timeDuration.Hours > 0 Then strText &= timeDuration.Hours.ToString & " hours "
            If timeDuration.Minutes > 0 Then strText &= timeDuration.Minutes.ToString & " minutes"
            If strText = String.Empty Then strText = "0 minutes"
            Return New ObjectNamed(minutes, strText)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "getDurationItem")
        End Try
        Return Nothing
    End Function

    Private Function getMinuteItem(ByVal minutes As Integer)
        Try
            Dim timeDuration As TimeSpan = New TimeSpan(0, minutes, 0)
            ' The label is today's midnight plus the minutes, formatted as a short time in the
            ' current culture. Under a 12-hour culture, 570 shows as "9:30 AM".
            Return New ObjectNamed(minutes, Now.Date.AddMinutes(minutes).ToShortTimeString)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "getMinuteItem")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the typed duration in minutes. Unit letters are matched after upper-casing, and Val
    ''' always reads "." as the decimal point, so "1.5d" gives 2160 and "1h 30m" gives 90.
    ''' </summary>
    Private Function getTypedMinutes(ByVal text As String) As Integer
        ' Numbers with no unit letter use this factor, taken from the whole text with H checked
        ' before D. In "2 days 3" the bare 3 counts as 4320, giving 7200 in all.
        Dim defaultFactor As Integer = 1
        If text.ToUpper.Contains("H") Then
            defaultFactor = 60
        ElseIf text.ToUpper.Contains("D") Then
            defaultFactor = 1440
        End If
        Dim total As Double = 0
        ' Each number, optionally negative or decimal, is paired with the first letter after it
        ' (spaces allowed). A letter other than D, H or M falls back to the default factor.
        For Each m As Match In Regex.Matches(text.ToUpper, "(-?\d+(?:\.\d+)?)\s*([A-Z]?)")
            Select Case m.Groups(2).Value
                Case "D" : total += Val(m.Groups(1).Value) * 1440
                Case "H" : total += Val(m.Groups(1).Value) * 60
                Case "M" : total += Val(m.Groups(1).Value)
                Case Else : total += Val(m.Groups(1).Value) * defaultFactor
            End Select
        Next
        ' Rounds half to even, so a total of 2.5 becomes 2. A total beyond the Integer range
        ' throws, which the calling handler catches and logs.
        Return Convert.ToInt32(total)
    End Function
End Class
