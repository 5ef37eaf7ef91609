' Lets a user pick a date-time range on a form using a start and an end date picker, a start and
' an end time combo, and an editable duration combo. User edits arrive in event handlers, which
' work out a new start or end and write it through the StartDateTime and EndDateTime setters. Each
' setter detaches the handlers, copies the value back into the pickers and combos, refreshes the
' duration text, raises the shared DurationChanged event and then attaches the handlers again. An
' end earlier than the start is refused with a message. The handlers are wired only by AddHandles,
' which the setters call, so screen edits do nothing until a value has been set or AddHandles has
' been called.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Utilities
''' <summary>
''' The start and end values live in the two Friend fields. The pickers and combos only mirror them,
''' and every change a user makes is routed back through the property setters.
''' </summary>
Public Class usrDateTimePickerRange

#Region " Properties "

    ''' <summary>
    ''' Event for duration changed
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Event DurationChanged As EventHandler

    ''' <summary>
    ''' Backing store for the start. It starts at DateTime.MinValue, which UpdateDuration treats as
    ''' unset. Because it is Friend, other code in the assembly can write it directly, and then the
    ''' picker, the combo and the duration are not refreshed.
    ''' </summary>
    Friend _StartDateTime As DateTime
    ''' <summary>
    ''' returns the start date and time
    ''' </summary>
    ''' <value>datetime</value>
    ''' <returns>datetime</returns>
    ''' <remarks></remarks>
    Public Property StartDateTime() As DateTime
        Get
            Return _StartDateTime
        End Get
        Set(ByVal value As DateTime)
            ' The equality test turns a repeated write into a no-op. So when SelectedIndexChanged
            ' and SelectedValueChanged both fire for one selection, the second call changes
            ' nothing. Moving the start does not move the end, so the duration grows or shrinks
            ' instead.
            If _StartDateTime <> value Then
                _StartDateTime = value
                ' Handlers are detached while the controls are written, so updating the picker and
                ' combo cannot call back into the handlers and set the value again. AddHandles at
                ' the end attaches them even if they were not attached before.
                RemoveHandles()
                ' The picker is given only the date, at midnight. The date-picker handlers rely on
                ' this when they add the stored time of day back onto the picker's value.
                Me.dtPickerStartTime.Value = value.Date
                Me.cboStartTime.Text = value.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
                UpdateDuration()
                AddHandles()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing store for the end. It also starts at DateTime.MinValue, and Friend code that writes
    ''' it directly skips the start check below.
    ''' </summary>
    Friend _EndDateTime As DateTime
    ''' <summary>
    ''' Gets / sets the end date and time
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EndDateTime() As DateTime
        Get
            Return _EndDateTime
        End Get
        Set(ByVal value As DateTime)
            If _EndDateTime <> value Then
                ' Compares against the current start. Example: with the start at 10:00, a request
                ' for 09:30 shows the message and leaves the stored end unchanged.
                If value < StartDateTime Then
                    MessageBox.Show("End date can not be before start date.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    _EndDateTime = value
                End If
                ' Runs even when the value was refused. The controls are then rewritten with the
                ' old end, so an edit the user made on screen is undone.
                RemoveHandles()
                Me.dtPickerEndTime.Value = _EndDateTime.Date
                Me.cboEndTime.Text = _EndDateTime.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
                UpdateDuration()
                AddHandles()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets / sets the checked status of the "use banner" check box
    ''' </summary>
    ''' <value>boolean</value>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Property UseBanner() As Boolean
        Get
            ' Passes straight through to the check box with no stored copy. Nothing in this class
            ' uses it when computing dates.
            Return Me.chkUseBanner.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkUseBanner.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Gets / sets the checked status of the "Timeless Event" check box
    ''' </summary>
    ''' <value>boolean</value>
    ''' <returns>boolean</returns>
    ''' <remarks></remarks>
    Public Property IsTimeless() As Boolean
        Get
            ' Passes straight through to the check box. The dates are computed the same way
            ' whether or not it is checked.
            Return Me.chkisTimeless.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkisTimeless.Checked = value
        End Set
    End Property

#End Region
#Region " Properties for Datasource Binding "

    ''' <summary>
    ''' Plain string settings shown in the property grid under the given category. Setting them has
    ''' no side effect inside this class.
    ''' </summary>
    Private _ACTField As String = "ACTIVITY StartTime-EndTime"

    ''' <summary>
    ''' allows the user to define the field to map the user control to
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    <Category("ACT!"), Browsable(True)> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Default field names for the start and end values. They can be changed in the designer
    ''' through the type converter named on each property.
    ''' </summary>
    Private _ACTfieldStart As String = "ACTIVITY StartTime"
    Private _ACTFieldEnd As String = "ACTIVITY EndTime"

    ''' <summary>
    ''' Gets/Sets the users and teams with privileges to this ACT feild
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    <Category("ACT!"), Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    ''' <summary>
    ''' Gets / sets the field that specifies the start date/time
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <Category("Custom"), Browsable(True), TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList)), _
     Description("Starting datetime field")> _
    Public Property ACTFieldStart() As String
        Get
            Return Me._ACTFieldStart
        End Get
        Set(ByVal value As String)
            Me._ACTFieldStart = value
        End Set
    End Property

    ''' <summary>
    ''' Gets / sets the field that specifies the end date/time
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    <Description("Ending datetime field"), Category("Custom"), Browsable(True), TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTFieldEnd() As String
        Get
            Return Me._ACTFieldEnd
        End Get
        Set(ByVal value As String)
            Me._ACTFieldEnd = value
        End Set
    End Property


#End Region
#Region "Apperance Properties"

    ''' <summary>
    ''' ShowLabels handles only these two values, and any other value leaves the layout as it is.
    ''' The numbers are not consecutive, so they should not be used as indices.
    ''' </summary>
    Public Enum LabelPostions
        None = 0
        Top = 2
    End Enum

    Private _LabelPostions As LabelPostions = LabelPostions.Top
    ''' <summary>
    ''' The layout is reapplied on every set, even when the value is unchanged.
    ''' </summary>
    Public Property ShowLabel() As LabelPostions
        Get
            Return _LabelPostions
        End Get
        Set(ByVal value As LabelPostions)
            _LabelPostions = value
            ShowLabels(value)
        End Set
    End Property

    Private _ShowUseBanner As Boolean = True
    <Category("Custom"), Browsable(True), _
     Description("Show/Hide the Use All Day Banner")> _
    Public Property ShowUseBanner() As Boolean
        Get
            Return _ShowUseBanner
        End Get
        Set(ByVal value As Boolean)
            ' Visibility is applied at once. The Top layout in ShowLabels reads this flag again,
            ' so the setting survives a layout change.
            _ShowUseBanner = value
            Me.chkUseBanner.Visible = value
        End Set
    End Property

    Private _ShowDuration As Boolean = True
    <Browsable(True), Description("Show/Hide the duration field"), _
     Category("Custom")> _
    Public Property ShowDuration() As Boolean
        Get
            Return _ShowDuration
        End Get
        Set(ByVal value As Boolean)
            ' Hides or shows the duration box and its label together. The Top layout reapplies
            ' this flag.
            _ShowDuration = value
            Me.cboDuration.Visible = value
            Me.lblDuration.Visible = value
        End Set
    End Property

    Private _ShowEndDate As Boolean = True
    <Description("Show/Hide the end date and time fields"), Browsable(True), Category("Custom")> _
    Public Property ShowEndDate() As Boolean
        Get
            Return _ShowEndDate
        End Get
        Set(ByVal value As Boolean)
            ' Besides hiding the end fields, this flag changes dtPickerStartTime_ValueChanged.
            ' While the end is hidden and a listed duration is selected, moving the start date
            ' pulls the end along by that duration.
            _ShowEndDate = value
            'hide or show all elements that are for the End time.
            Me.lblEndDate.Visible = value
            Me.dtPickerEndTime.Visible = value
            Me.lblEndTime.Visible = value
            Me.cboEndTime.Visible = value
        End Set
    End Property

#End Region
#Region " Event Handlers "

    ''' <summary>
    ''' Validates a duration typed into the duration box
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">System.EventArgs</param>
    ''' <remarks></remarks>
    Private Sub cboDuration_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs when the duration combo is validated. It takes plain EventArgs, which AddHandler
        ' accepts through relaxed delegate conversion, so the event cannot be cancelled here. Only
        ' typed text is handled: a picked list item has a SelectedItem and is dealt with by
        ' cboDuration_SelectedIndexChanged.
        Try
            If CType(sender, ComboBox).SelectedItem Is Nothing Then
                ' Text with no digits at all, such as an empty box, collapses the range to zero
                ' length.
                If Utilities.Strings.StripNonNumeric(CType(sender, ComboBox).Text) = String.Empty Then
                    EndDateTime = StartDateTime
                    Return
                End If
                ' Each number takes the unit letter after it: H is hours, D is days, otherwise
                ' minutes, and the parts are added, so "1 days 2 hours" gives 1560 minutes.
                Dim MinutesDiff As Int32 = getTypedMinutes(CType(sender, ComboBox).Text)
                ' The pattern in getTypedMinutes accepts a minus sign, so negative totals are
                ' clamped here to keep the end from landing before the start.
                If MinutesDiff < 0 Then MinutesDiff = 0
                Me.EndDateTime = Me.StartDateTime.AddMinutes(MinutesDiff)
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboDuration_Validating")
        End Try
    End Sub

    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The selected item is read late-bound. It is a named item built by getDurationItem,
            ' and its value is a minute count, so picking the 120-minute entry sets the end to the
            ' start plus two hours.
            Me.EndDateTime = Me.StartDateTime.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Object).value)
        Catch ex As Exception
            LogError.Write(ex, "cboDuration_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboStartTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Keeps the start's date and replaces its time of day with the item's minutes after
            ' midnight. Item 570 gives 09:30 on the same date.
            Me.StartDateTime = StartDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboEndTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Same as for the start, but applied to the end's own date. A time earlier than the
            ' start on that date is refused by the setter, which also puts the combo text back.
            Me.EndDateTime = EndDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboStartTime_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Repeats the index-change handler for the same selection. By the time the second one
            ' runs, the value already matches, so only the duration refresh has any effect.
            Me.StartDateTime = StartDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_SelectedValueChanged")
        End Try
    End Sub

    Private Sub cboEndTime_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.EndDateTime = EndDateTime.Date.AddMinutes(CType(CType(sender, ComboBox).SelectedItem, Objects.ObjectNamed).Value)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_SelectedValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Parses whatever was typed into the start combo. ValidateTime either stores the result in
    ''' StartDateTime or restores the text from the stored value.
    ''' </summary>
    Private Sub cboStartTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ValidateTime(CType(sender, ComboBox), True)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_Validating")
        End Try
    End Sub

    Private Sub cboEndTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ValidateTime(CType(sender, ComboBox), False)
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_Validating")
        End Try
    End Sub

    Private Sub dtPickerStartTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' With a listed duration selected, the start moves to the new date and keeps its time
            ' of day. The end follows only when the end fields are hidden; otherwise it stays
            ' where it was.
            If Me.cboDuration.SelectedItem IsNot Nothing Then
                Dim DurationMinutes As Int32 = 0
                DurationMinutes = CType(cboDuration.SelectedItem, Objects.ObjectNamed).Value
                Me.StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
                If Not ShowEndDate Then Me.EndDateTime = StartDateTime.AddMinutes(DurationMinutes)
            Else
                Dim DurationMinutes As Int32 = 0
                ' With no listed duration, the current gap in minutes is kept, so the end moves
                ' together with the start.
                DurationMinutes = CType((EndDateTime - StartDateTime).TotalMinutes, Int32)
                ' This test is true only when the gap is negative. The order of writes matters
                ' because the end setter checks against the current start. Example: start day 10
                ' at 09:00, end day 10 at 10:00, then day 8 is picked, giving a gap of 60. The
                ' start becomes day 8 at 09:00 first, and then day 8 at 10:00 is accepted as the
                ' end. Writing the end first would compare it with day 10 at 09:00 and refuse it.
                If (dtPickerStartTime.Value + StartDateTime.TimeOfDay).AddMinutes(DurationMinutes) < dtPickerStartTime.Value + StartDateTime.TimeOfDay Then
                    Me.EndDateTime = (dtPickerStartTime.Value + StartDateTime.TimeOfDay).AddMinutes(DurationMinutes)
                    Me.StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
                Else
                    Me.StartDateTime = dtPickerStartTime.Value + StartDateTime.TimeOfDay
                    Me.EndDateTime = (dtPickerStartTime.Value + StartDateTime.TimeOfDay).AddMinutes(DurationMinutes)
                End If
            End If
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "dtPickerStartTime_ValueChanged")
        End Try
    End Sub

    Private Sub dtPickerEndTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Keeps the end's time of day on the newly picked date. If that date puts the end
            ' before the start, the setter refuses it and puts the picker back to the stored end.
            Me.EndDateTime = dtPickerEndTime.Value + EndDateTime.TimeOfDay
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "dtPickerEndTime_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Wired with Handles, so RemoveHandles does not detach it. The list is rebuilt each time it
    ''' opens, and the end combo has no items until it is first opened.
    ''' </summary>
    Private Sub cboEndTime_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEndTime.DropDown
        Try
            Me.cboEndTime.Items.Clear()
            If StartDateTime.Date = EndDateTime.Date Then
                'if on the same day then restrict the end time to after the start time.
                Dim StartMinutes As Integer = (StartDateTime.Hour * 60) + (StartDateTime.Minute)
                While StartMinutes < 1440
                    Me.cboEndTime.Items.Add(getMinuteItem(StartMinutes))
                    StartMinutes += 30
                End While
            Else
                'else show the full times.
                For Each Time As Object In Me.cboStartTime.Items
                    Me.cboEndTime.Items.Add(getMinuteItem(CType(Time, Object).value))
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_DropDown")
        End Try
    End Sub

#End Region
#Region " Private methods "

    ''' <summary>
    ''' Turns typed time text into something Convert.ToDateTime can parse, then stores it as the
    ''' time of day of the start or the end. The 12-hour branch is used when the culture's short
    ''' time pattern ends in the am/pm designator.
    ''' </summary>
    Private Sub ValidateTime(ByVal cboTime As ComboBox, ByVal StartTime As Boolean)
        Try
            If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                'the pattern has an "am / pm" indicator. (US)
                Dim TimeTwelve As String = String.Empty
                'first is it an am/pm short version.
                If Len(cboTime.Text) = 1 Then cboTime.Text = cboTime.Text & ":00"
                'if am/pm is missing then attempt to assign
                If (cboTime.Text.ToUpper.IndexOf("AM") = -1) And (Not cboTime.Text.ToUpper.IndexOf("A") = -1) Then cboTime.Text = cboTime.Text.ToUpper.Replace("A", " AM")
                ' Every A or P in the upper-cased text is replaced by the full designator, so 9p
                ' becomes 9 PM.
                If (cboTime.Text.ToUpper.IndexOf("PM") = -1) And (Not cboTime.Text.ToUpper.IndexOf("P") = -1) Then cboTime.Text = cboTime.Text.ToUpper.Replace("P", " PM")
                ' When neither designator is present, the suffix comes from the current clock
                ' hour, not from the typed hour. Typing 3 becomes 3:00, then 3:00 PM after noon or
                ' 3:00 AM before noon.
                If (cboTime.Text.ToUpper.IndexOf("PM") = -1) And (cboTime.Text.ToUpper.IndexOf("AM") = -1) Then
                    'no am / pm so accept as 24 hour.
                    If Now.TimeOfDay.Hours >= 12 Then
                        cboTime.Text &= " PM"
                    Else
                        cboTime.Text &= " AM"
                    End If
                End If
                ' Inserts the missing colon according to the length once the designator is
                ' present. So 9 PM becomes 9:00 PM, 10 PM becomes 10:00 PM, 930 PM becomes 9:30 PM
                ' and 1030 PM becomes 10:30 PM.
                If (cboTime.Text.ToUpper.IndexOf(":") = -1) Then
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
                'is 24 hour type settings.
                If (cboTime.Text.ToUpper.IndexOf(":") = -1) Then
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


            ' The text is parsed after a fixed date, and the same date at midnight is subtracted.
            ' What remains is the time of day in minutes, which is added to the stored date. The
            ' fixed date has equal day and month, so it parses the same in day-first and
            ' month-first cultures.
            If StartTime Then
                Me.StartDateTime = StartDateTime.Date.AddMinutes((Convert.ToDateTime("12/12/2012 " & cboTime.Text) - Convert.ToDateTime("12/12/2012 ")).TotalMinutes)
            Else
                ' A typed end time is placed on the end's date. An end earlier than the start is
                ' refused by the setter.
                Me.EndDateTime = EndDateTime.Date.AddMinutes((Convert.ToDateTime("12/12/2012 " & cboTime.Text) - Convert.ToDateTime("12/12/2012 ")).TotalMinutes)
            End If
        Catch ex As Exception
            ' On a parse failure the stored value is unchanged and the combo is set back to it.
            LogError.Write(ex, "ValidateTime")
            RemoveHandles()
            If StartTime Then
                cboTime.Text = StartDateTime.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            Else
                cboTime.Text = EndDateTime.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            End If
            AddHandles()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the duration text from the whole days, hours and minutes of end minus start, and
    ''' leaves out parts that are zero. Example: 09:00 to 11:30 the next day gives "1 days 2 hours
    ''' 30 minutes", and equal values give "0 minutes". Seconds are never shown. An end before the
    ''' start leaves the text as it was, and a value still at DateTime.MinValue clears it.
    ''' </summary>
    Private Sub UpdateDuration()
        Try
            If Me.EndDateTime < Me.StartDateTime Then
            ElseIf Me.EndDateTime <> DateTime.MinValue And Me.StartDateTime <> DateTime.MinValue Then
                Dim strTimeSpan As String = String.Empty
                If (EndDateTime - StartDateTime).Days > 0 Then strTimeSpan &= (EndDateTime - StartDateTime).Days.ToString & " days "
                If (EndDateTime - StartDateTime).Hours > 0 Then strTimeSpan &= (EndDateTime - StartDateTime).Hours.ToString & " hours "
                If (EndDateTime - StartDateTime).Minutes > 0 Then strTimeSpan &= (EndDateTime - StartDateTime).Minutes.ToString & " minutes"
                If strTimeSpan = String.Empty Then strTimeSpan = "0 minutes"
                Me.cboDuration.Text = strTimeSpan
            Else
                Me.cboDuration.Text = ""
            End If
            ' Raised on every call, whichever branch ran. The event is Shared, so subscribers hear
            ' from every instance of the control and must use the sender to tell them apart.
            RaiseEvent DurationChanged(Me, New System.EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "UpdateDuration")
        End Try
    End Sub

    ''' <summary>
    ''' Places the child controls at fixed pixel coordinates. None hides the labels and packs the
    ''' fields into two rows without resizing the control. Top sets the size to 365 by 90, puts
    ''' labels above the fields and takes the visibility of the duration, banner and end fields from
    ''' their Show flags.
    ''' </summary>
    Private Sub ShowLabels(ByVal Postion As LabelPostions)
        Select Case Postion
            Case Is = LabelPostions.None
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
            Case Is = LabelPostions.Top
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
    ''' Pairs a minute count with its label for the duration list. TimeSpan(0, minutes, 0) carries
    ''' minutes over into hours and days, so 1500 gives "1 days 1 hours " and 43200 gives "30 days
    ''' ". On an exception it logs and returns Nothing.
    ''' </summary>
    Private Function getDurationItem(ByVal minutes As Int32) As Object
        Try
            Dim tsDuration As New System.TimeSpan(0, minutes, 0)
            Dim strTimeSpan As String = String.Empty
            If tsDuration.Days > 0 Then strTimeSpan &= tsDuration.Days.ToString & " days "
            If tsDuration.Hours > 0 Then strTimeSpan &= tsDuration.Hours.ToString & " hours "
            If tsDuration.Minutes > 0 Then strTimeSpan &= tsDuration.Minutes.ToString & " minutes"
            If strTimeSpan = String.Empty Then strTimeSpan = "0 minutes"

            Return New Objects.ObjectNamed(minutes, strTimeSpan)
        Catch ex As Exception
            LogError.Write(ex, "getDurationItem")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The label is today's midnight plus the minutes, shown in the culture's short time format,
    ''' and the item keeps the minutes as its value. So 570 shows as half past nine, and the time
    ''' handlers add 570 to a date.
    ''' </summary>
    Private Function getMinuteItem(ByVal minutes As Int32) As Object
        Try
            Dim tsDuration As New System.TimeSpan(0, minutes, 0)
            Return New Objects.ObjectNamed(minutes, Now.Date.AddMinutes(minutes).ToShortTimeString)
        Catch ex As Exception
            LogError.Write(ex, "getMinuteItem")
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' The event handlers are not attached here. They become active on the first setter call that
    ''' changes a value, or on an explicit call to AddHandles.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            'Setup Combos
            Me.cboStartTime.ValueMember = "Value"
            ' The combos read Value and Name from each named item. The handlers read the value
            ' directly from the selected item.
            Me.cboStartTime.DisplayMember = "Name"
            Me.cboEndTime.ValueMember = "Value"
            Me.cboEndTime.DisplayMember = "Name"
            Me.cboDuration.ValueMember = "Value"
            Me.cboDuration.DisplayMember = "Name"

            ' Builds 48 start times, from 0 to 1410 minutes in steps of 30, that is 00:00 to
            ' 23:30.
            For i As Int32 = 0 To ((24 * 60) - 30) Step 30
                Me.cboStartTime.Items.Add(getMinuteItem(i))
            Next
            ' The duration list runs from 0 minutes to 30 days. Each item's value is the minute
            ' count that cboDuration_SelectedIndexChanged adds to the start.
            Me.cboDuration.Items.Add(getDurationItem(0))
            Me.cboDuration.Items.Add(getDurationItem(5))
            Me.cboDuration.Items.Add(getDurationItem(10))
            Me.cboDuration.Items.Add(getDurationItem(15))
            Me.cboDuration.Items.Add(getDurationItem(20))
            Me.cboDuration.Items.Add(getDurationItem(30))
            Me.cboDuration.Items.Add(getDurationItem(45))
            Me.cboDuration.Items.Add(getDurationItem(60))
            Me.cboDuration.Items.Add(getDurationItem(60 * 2))
            Me.cboDuration.Items.Add(getDurationItem(60 * 3))
            Me.cboDuration.Items.Add(getDurationItem(60 * 4))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 2))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 3))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 4))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 5))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 6))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 7)) 'week 
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 8))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 9))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 10))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 11))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 12))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 13))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 14))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 15))
            Me.cboDuration.Items.Add(getDurationItem(60 * 24 * 30))
            Me.BackColor = Color.Transparent
        Catch ex As Exception
            LogError.Write(ex, "New usrDateTimePickerRange")
        End Try
    End Sub

    ''' <summary>
    ''' Removing first makes repeated calls safe to stack, because RemoveHandler on a delegate that
    ''' is not attached does nothing. Without it, each call would add another copy, and every
    ''' handler would run several times per event.
    ''' </summary>
    Public Sub AddHandles()
        RemoveHandles()
        AddHandler Me.cboStartTime.SelectedIndexChanged, AddressOf cboStartTime_SelectedIndexChanged
        AddHandler Me.cboEndTime.SelectedIndexChanged, AddressOf cboEndTime_SelectedIndexChanged
        AddHandler Me.cboStartTime.SelectedValueChanged, AddressOf cboStartTime_SelectedValueChanged
        AddHandler Me.cboEndTime.SelectedValueChanged, AddressOf cboEndTime_SelectedValueChanged
        AddHandler Me.cboEndTime.Validating, AddressOf cboEndTime_Validating
        AddHandler Me.cboStartTime.Validating, AddressOf cboStartTime_Validating
        AddHandler Me.dtPickerStartTime.ValueChanged, AddressOf dtPickerStartTime_ValueChanged
        AddHandler Me.dtPickerEndTime.ValueChanged, AddressOf dtPickerEndTime_ValueChanged
        AddHandler Me.cboDuration.Validating, AddressOf cboDuration_Validating
        AddHandler Me.cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Detaches the ten handlers that AddHandles attaches. The DropDown handler of the end combo
    ''' stays wired through its Handles clause.
    ''' </summary>
    Public Sub RemoveHandles()
        RemoveHandler Me.cboStartTime.SelectedIndexChanged, AddressOf cboStartTime_SelectedIndexChanged
        RemoveHandler Me.cboEndTime.SelectedIndexChanged, AddressOf cboEndTime_SelectedIndexChanged
        RemoveHandler Me.cboStartTime.SelectedValueChanged, AddressOf cboStartTime_SelectedValueChanged
        RemoveHandler Me.cboEndTime.SelectedValueChanged, AddressOf cboEndTime_SelectedValueChanged
        RemoveHandler Me.cboEndTime.Validating, AddressOf cboEndTime_Validating
        RemoveHandler Me.cboStartTime.Validating, AddressOf cboStartTime_Validating
        RemoveHandler Me.dtPickerStartTime.ValueChanged, AddressOf dtPickerStartTime_ValueChanged
        RemoveHandler Me.dtPickerEndTime.ValueChanged, AddressOf dtPickerEndTime_ValueChanged
        RemoveHandler Me.cboDuration.Validating, AddressOf cboDuration_Validating
        RemoveHandler Me.cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Adds up every number in the upper-cased text, each multiplied by the letter that follows it:
    ''' D counts 1440, H counts 60 and M counts 1. A number followed by no letter, or by any other
    ''' letter, uses a default factor taken from the whole text: 60 if any H appears, else 1440 if
    ''' any D appears, else 1. So "90" gives 90, "1.5 h" gives 90, and "2h 30" gives 120 plus 30
    ''' times 60, which is 1920.
    ''' </summary>
    Private Function getTypedMinutes(ByVal text As String) As Integer
        Dim defaultFactor As Integer = 1
        If text.ToUpper.Contains("H") Then
            defaultFactor = 60
        ElseIf text.ToUpper.Contains("D") Then
            defaultFactor = 1440
        End If
        Dim total As Double = 0
        ' The letter is optional and may follow spaces, so "2 hours" and "2h" both read as H. Only
        ' the first letter after a number is used, and Val reads decimals with a period.
        For Each m As Match In Regex.Matches(text.ToUpper, "(-?\d+(?:\.\d+)?)\s*([A-Z]?)")
            Select Case m.Groups(2).Value
                Case "D" : total += Val(m.Groups(1).Value) * 1440
                Case "H" : total += Val(m.Groups(1).Value) * 60
                Case "M" : total += Val(m.Groups(1).Value)
                Case Else : total += Val(m.Groups(1).Value) * defaultFactor
            End Select
        Next
        ' Convert.ToInt32 rounds halves to the even neighbour, so a total of 2.5 minutes becomes
        ' 2.
        Return Convert.ToInt32(total)
    End Function
End Class
