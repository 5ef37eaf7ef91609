' Edits a start and end date-time pair and keeps it in step with a bound Activity or, when none is
' bound, an ActivityTemplate. Each end has a date picker and a time combo, and a duration combo
' sits between them. Assigning either object copies its times and flags into the control through
' the StartDateTime and EndDateTime setters. Those setters refresh the pickers and combos with the
' change handlers detached, recompute the duration text and write the value back. User edits in
' any combo or picker come back through the same setters, then SetValues copies all four values to
' the bound object.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Act.Framework.Activities
Imports System.Windows.Forms

''' <summary>
''' When Activity is Nothing, every write in this class goes to ActivityTemplate, so one of the two
''' must be assigned before the times or checkboxes change; with both Nothing, GetValues copies
''' nothing.
''' </summary>
Public Class usrDateTimePickerRange
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Declared Shared, so a handler added once receives the event from every instance of the
    ''' control, and the sender argument tells which one. It is raised at the end of each
    ''' UpdateDuration call.
    ''' </summary>
    Public Shared Event DurationChanged As EventHandler
    ''' <summary>
    ''' Backing values for StartDateTime and EndDateTime; assigning these fields directly skips the
    ''' picker, combo, duration and bound-object updates that the property setters do.
    ''' </summary>
    Friend _StartDateTime As Date
    Friend _EndDateTime As Date
    ''' <summary>
    ''' The bound object; when set, it takes precedence over _activityTemplate for both reading and
    ''' writing.
    ''' </summary>
    Dim _activity As Activity
    Dim _activityTemplate As ActivityTemplate
    Private _ShowUseBanner As Boolean = True
    Private _ShowDuration As Boolean = True
    Private _ShowEndDate As Boolean = True
    Private _LabelPostions As LabelPostions = LabelPostions.Top
    Private _ACTFieldStart As String = "ACTIVITY StartTime"
    Private _ACTFieldEnd As String = "ACTIVITY EndTime"
    Private _ACTField As String = "ACTIVITY StartTime-EndTime"
    Private _ACTSecurity As String = String.Empty
    Enum LabelPostions
        None = 0
        Top = 2
    End Enum

    Public Property Activity() As Activity
        Get
            Return _activity
        End Get
        Set(ByVal value As Activity)
            _activity = value
            ' Reloads the control from whichever object now takes precedence.
            GetValues()
        End Set
    End Property

    Public Property ActivityTemplate() As ActivityTemplate
        Get
            Return _activityTemplate
        End Get
        Set(ByVal value As ActivityTemplate)
            _activityTemplate = value
            GetValues()
        End Set
    End Property

    ''' <summary>
    ''' Start is assigned before end because the EndDateTime setter refuses an end earlier than the
    ''' current start; loading an earlier range end-first would compare the new end with the old
    ''' start and be refused. Errors are logged and not rethrown.
    ''' </summary>
    Private Sub GetValues()
        Try
            If Activity Is Nothing Then
                If Not ActivityTemplate Is Nothing Then
                    StartDateTime = ActivityTemplate.OccurTime
                    EndDateTime = ActivityTemplate.OccurEndTime
                    UseBanner = ActivityTemplate.UseAllDayBanner
                    IsTimeless = ActivityTemplate.IsTimeless
                End If
            Else
                StartDateTime = Activity.OccurTime
                EndDateTime = Activity.OccurEndTime
                UseBanner = Activity.UseAllDayBanner
                IsTimeless = Activity.IsTimeless
            End If
        Catch ex As Exception
            LogError.Write(ex, "DateTimePickerRange:GetValues")
        End Try
    End Sub
    ''' <summary>
    ''' Pushes all four values into the bound object in one pass, so the two flags are written along
    ''' with the times the setters already wrote. With no Activity and a Nothing ActivityTemplate,
    ''' the write fails and is only logged.
    ''' </summary>
    Private Sub SetValues()
        Try
            If Activity Is Nothing Then
                ActivityTemplate.OccurTime = StartDateTime
                ActivityTemplate.OccurEndTime = EndDateTime
                ActivityTemplate.UseAllDayBanner = UseBanner
                ActivityTemplate.IsTimeless = IsTimeless
            Else
                Activity.OccurTime = StartDateTime
                Activity.OccurEndTime = EndDateTime
                Activity.UseAllDayBanner = UseBanner
                Activity.IsTimeless = IsTimeless
            End If
        Catch ex As Exception
            LogError.Write(ex, "DateTimePickerRange:SetValues")
        End Try
    End Sub
    Public Property StartDateTime() As Date
        Get
            Return _StartDateTime
        End Get
        Set(ByVal value As Date)
            ' Only a changed value does anything, so reassigning the same time neither refreshes
            ' the controls nor raises DurationChanged.
            If _StartDateTime <> value Then
                _StartDateTime = value
                ' Handlers are detached while the picker and combo are rewritten, so those writes
                ' don't re-enter the change handlers that assign this property. AddHandles at the
                ' end attaches them whether or not they were attached before.
                RemoveHandles()
                bcPickerStartTime.Value = value.Date
                ' Formatted with the current culture's short time pattern, e.g. 9:30 AM or 09:30.
                cboStartTime.Text = value.ToString(Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
                UpdateDuration()
                If Activity Is Nothing Then
                    ActivityTemplate.OccurTime = StartDateTime
                Else
                    Activity.OccurTime = StartDateTime
                End If
                AddHandles()
            End If
        End Set
    End Property

    Public Property EndDateTime() As Date
        Get
            Return _EndDateTime
        End Get
        Set(ByVal value As Date)
            If _EndDateTime <> value Then
                ' An end before the start is refused: the message is shown and value falls back to
                ' the stored end. The rest of the block then redraws the controls with that old
                ' end, undoing the edit on screen. Example: with 10:00-11:00, setting 9:00 keeps
                ' 11:00 and writes 11:00 back. An end equal to the start is accepted.
                If value < StartDateTime Then
                    MessageBox.Show("End date can not be before start date.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    value = _EndDateTime
                Else
                    _EndDateTime = value
                End If
                RemoveHandles()
                bcPickerEndTime.Value = value.Date
                cboEndTime.Text = _EndDateTime.ToString(Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
                UpdateDuration()
                If Activity Is Nothing Then
                    ActivityTemplate.OccurEndTime = EndDateTime
                Else
                    Activity.OccurEndTime = EndDateTime
                End If
                AddHandles()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backed by the checkbox itself, so assigning it fires chkUseBanner_CheckedChanged, which
    ''' writes the flag straight to the bound object. IsTimeless below works the same way with
    ''' chkisTimeless.
    ''' </summary>
    Public Property UseBanner() As Boolean
        Get
            Return chkUseBanner.Checked
        End Get
        Set(ByVal value As Boolean)
            chkUseBanner.Checked = value
        End Set
    End Property

    Public Property IsTimeless() As Boolean
        Get
            Return chkisTimeless.Checked
        End Get
        Set(ByVal value As Boolean)
            chkisTimeless.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Category and Browsable show the property in the designer's property grid under that group.
    ''' </summary>
    <Category("ACT!")>
    <Browsable(True)>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    ''' <summary>
    ''' The Editor attribute makes the property grid open the given editor class for this value
    ''' instead of plain text entry.
    ''' </summary>
    <Category("ACT!")>
    <Browsable(True)>
    <Description("The users and/or teams which have privileges to this feild")>
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Starting datetime field")>
    <TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTFieldStart() As String
        Get
            Return _ACTFieldStart
        End Get
        Set(ByVal value As String)
            _ACTFieldStart = value
        End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Ending datetime field")>
    <TypeConverter(GetType(ACTCustomTableFieldList))>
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
            _LabelPostions = value
            ShowLabels(value)
        End Set
    End Property
    <Category("Custom")>
    <Browsable(True)>
    <Description("Show/Hide the Use All Day Banner")>
    Public Property ShowUseBanner() As Boolean
        Get
            Return _ShowUseBanner
        End Get
        Set(ByVal value As Boolean)
            _ShowUseBanner = value
            Me.chkUseBanner.Visible = value
        End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Show/Hide the duration field")>
    Public Property ShowDuration() As Boolean
        Get
            Return _ShowDuration
        End Get
        Set(ByVal value As Boolean)
            _ShowDuration = value
            Me.cboDuration.Visible = value
            Me.lblDuration.Visible = value
        End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Show/Hide the end date and time fields")>
    Public Property ShowEndDate() As Boolean
        Get
            Return _ShowEndDate
        End Get
        Set(ByVal value As Boolean)
            ' Hiding the end fields doesn't change the end value. The start picker handler still
            ' moves the end and skips only its direct write to the end picker.
            _ShowEndDate = value
            Me.lblEndDate.Visible = value
            Me.bcPickerEndTime.Visible = value
            Me.lblEndTime.Visible = value
            Me.cboEndTime.Visible = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' The combos bind their items' Value property and show their Name property, and the
            ' handlers read SelectedValue as a minute count.
            Me.cboStartTime.ValueMember = "Value"
            Me.cboStartTime.DisplayMember = "Name"
            Me.cboEndTime.ValueMember = "Value"
            Me.cboEndTime.DisplayMember = "Name"
            Me.cboDuration.ValueMember = "Value"
            Me.cboDuration.DisplayMember = "Name"

            ' 48 half-hour entries, from 0 (midnight) through 1410 (23:30). The loop stops before
            ' 1440, so midnight of the next day is not offered.
            For x As Integer = 0 To 1439 Step 30
                Me.cboStartTime.Items.Add(getMinuteItem(x))
            Next x

            ' Presets in minutes: 0 to 60, 2 to 4 hours, then 1 to 15 whole days and 30 days. For
            ' example, 2880 shows as "2 days ".
            Me.cboDuration.Items.Add(getDurationItem(0))
            Me.cboDuration.Items.Add(getDurationItem(5))
            Me.cboDuration.Items.Add(getDurationItem(10))
            Me.cboDuration.Items.Add(getDurationItem(15))
            Me.cboDuration.Items.Add(getDurationItem(20))
            Me.cboDuration.Items.Add(getDurationItem(30))
            Me.cboDuration.Items.Add(getDurationItem(45))
            Me.cboDuration.Items.Add(getDurationItem(60))
            Me.cboDuration.Items.Add(getDurationItem(120))
            Me.cboDuration.Items.Add(getDurationItem(180))
            Me.cboDuration.Items.Add(getDurationItem(240))
            Me.cboDuration.Items.Add(getDurationItem(1440))
            Me.cboDuration.Items.Add(getDurationItem(2880))
            Me.cboDuration.Items.Add(getDurationItem(4320))
            Me.cboDuration.Items.Add(getDurationItem(5760))
            Me.cboDuration.Items.Add(getDurationItem(7200))
            Me.cboDuration.Items.Add(getDurationItem(8640))
            Me.cboDuration.Items.Add(getDurationItem(10080))
            Me.cboDuration.Items.Add(getDurationItem(11520))
            Me.cboDuration.Items.Add(getDurationItem(12960))
            Me.cboDuration.Items.Add(getDurationItem(14400))
            Me.cboDuration.Items.Add(getDurationItem(15840))
            Me.cboDuration.Items.Add(getDurationItem(17280))
            Me.cboDuration.Items.Add(getDurationItem(18720))
            Me.cboDuration.Items.Add(getDurationItem(20160))
            Me.cboDuration.Items.Add(getDurationItem(21600))
            Me.cboDuration.Items.Add(getDurationItem(43200))
            Me.BackColor = Color.Transparent
        Catch ex As Exception
            LogError.Write(ex, "New usrDateTimePickerRange")
        End Try
    End Sub

    Public Sub AddHandles()
        ' Removing first keeps each handler attached once, because AddHandler on an already
        ' attached delegate would attach it a second time and double every event.
        RemoveHandles()
        AddHandler cboStartTime.SelectedIndexChanged, AddressOf cboStartTime_SelectedIndexChanged
        AddHandler cboEndTime.SelectedIndexChanged, AddressOf cboEndTime_SelectedIndexChanged
        AddHandler cboStartTime.SelectedValueChanged, AddressOf cboStartTime_SelectedValueChanged
        AddHandler cboEndTime.SelectedValueChanged, AddressOf cboEndTime_SelectedValueChanged
        AddHandler cboEndTime.Validating, AddressOf cboEndTime_Validating
        AddHandler cboStartTime.Validating, AddressOf cboStartTime_Validating
        AddHandler cboDuration.Validating, AddressOf cboDuration_Validating
        AddHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
        AddHandler bcPickerStartTime.ValueChanged, AddressOf bcPickerStartTime_ValueChanged
        AddHandler bcPickerEndTime.ValueChanged, AddressOf bcPickerEndTime_ValueChanged
    End Sub
    ''' <summary>
    ''' RemoveHandler on a handler that isn't attached does nothing, so this can be called in either
    ''' state. Handlers attached with Handles clauses (DropDown and the two checkboxes) are not
    ''' touched and keep firing.
    ''' </summary>
    Public Sub RemoveHandles()
        RemoveHandler cboStartTime.SelectedIndexChanged, AddressOf cboStartTime_SelectedIndexChanged
        RemoveHandler cboEndTime.SelectedIndexChanged, AddressOf cboEndTime_SelectedIndexChanged
        RemoveHandler cboStartTime.SelectedValueChanged, AddressOf cboStartTime_SelectedValueChanged
        RemoveHandler cboEndTime.SelectedValueChanged, AddressOf cboEndTime_SelectedValueChanged
        RemoveHandler cboEndTime.Validating, AddressOf cboEndTime_Validating
        RemoveHandler cboStartTime.Validating, AddressOf cboStartTime_Validating
        RemoveHandler cboDuration.Validating, AddressOf cboDuration_Validating
        RemoveHandler cboDuration.SelectedIndexChanged, AddressOf cboDuration_SelectedIndexChanged
        RemoveHandler bcPickerStartTime.ValueChanged, AddressOf bcPickerStartTime_ValueChanged
        RemoveHandler bcPickerEndTime.ValueChanged, AddressOf bcPickerEndTime_ValueChanged
    End Sub

    Private Sub ShowLabels(ByVal Postion As LabelPostions)
    End Sub

    ''' <summary>
    ''' Runs when the duration combo is validated. A picked preset is left alone here, since its
    ''' index handler already set the end; only free typed text is parsed.
    ''' </summary>
    Private Sub cboDuration_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If DirectCast(sender, Janus.Windows.EditControls.UIComboBox).SelectedItem Is Nothing Then
                Dim strDuration As String = cboDuration.Text
                ' Text with no digits at all, such as "none", gives a zero-length range by setting
                ' the end to the start.
                If (Strings.StripNonNumeric(strDuration)) = String.Empty Then
                    EndDateTime = StartDateTime
                Else
                    ' The unit is taken from the letter after each number: H multiplies by 60 and
                    ' D by 1440, otherwise the number is minutes, and the parts are added. Example:
                    ' "1 hours 30 minutes" gives 90, and "2 days" gives 2880. Negatives are
                    ' clamped to 0.
                    Dim iDuration As Integer = getTypedMinutes(strDuration)
                    If iDuration < 0 Then
                        iDuration = 0
                    End If
                    EndDateTime = StartDateTime.AddMinutes(iDuration)
                End If
            End If
            ' Runs for picked presets as well, so the bound object is refreshed on every
            ' validation.
            SetValues()
        Catch ex As Exception
            LogError.Write(ex, "cboDuration_Validating")
        End Try
    End Sub

    Private Sub cboDuration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The preset's minute value is added to the current start. For example, start 09:00
            ' with the 120 preset gives 11:00 the same day, and the 0 preset makes the end equal
            ' to the start.
            EndDateTime = StartDateTime.AddMinutes(cboDuration.SelectedValue)
            SetValues()
        Catch ex As Exception
            LogError.Write(ex, "cboDuration_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboStartTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The span is captured before the start moves so that the end can move with it. For
            ' example, 09:00-10:30 with 13:00 picked becomes 13:00-14:30. The start keeps its date
            ' and only its time of day is replaced.
            Dim Diff As TimeSpan = EndDateTime - StartDateTime
            StartDateTime = StartDateTime.Date.AddMinutes(cboStartTime.SelectedValue)
            EndDateTime = StartDateTime.Add(Diff)
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboEndTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Items are cleared and refilled when the list drops down, which can leave no
            ' selection, and this guard skips that case. The end keeps its date and only its time
            ' of day is replaced, so the chosen time is still refused if it falls before the
            ' start.
            If cboEndTime.SelectedItem Is Nothing Then Exit Sub
            EndDateTime = EndDateTime.Date.AddMinutes(cboEndTime.SelectedValue)
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboStartTime_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Unlike the index handler, this one does not move the end. The setter ignores a value
            ' equal to the current start, so assigning the same time a second time has no effect.
            StartDateTime = StartDateTime.Date.AddMinutes(cboStartTime.SelectedValue)
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_SelectedValueChanged")
        End Try
    End Sub

    Private Sub cboEndTime_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Same as the index handler above; when both run for one pick, the setter ignores the
            ' second, equal assignment.
            If cboEndTime.SelectedItem Is Nothing Then Exit Sub
            EndDateTime = EndDateTime.Date.AddMinutes(cboEndTime.SelectedValue)
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_SelectedValueChanged")
        End Try
    End Sub

    Private Sub cboStartTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The Boolean picks which of the two stored times receives the parsed text.
            ValidateTime(DirectCast(sender, Janus.Windows.EditControls.UIComboBox), True)
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboStartTime_Validating")
        End Try
    End Sub

    Private Sub cboEndTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ValidateTime(DirectCast(sender, Janus.Windows.EditControls.UIComboBox), False)
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_Validating")
        End Try
    End Sub

    Private Sub bcPickerStartTime_ValueChanged(sender As Object, e As System.EventArgs)
        Try
            ' With a duration preset selected, the preset decides the new end; otherwise the
            ' current gap between start and end is kept. In both cases the new start is the picked
            ' date plus the old time of day.
            If Not cboDuration.SelectedItem Is Nothing Then
                Dim _duration As Integer = 0
                _duration = cboDuration.SelectedItem.Value
                StartDateTime = bcPickerStartTime.DateValue + StartDateTime.TimeOfDay
                If Not ShowEndDate Then
                    EndDateTime = StartDateTime.AddMinutes(_duration)
                Else
                    EndDateTime = StartDateTime.AddMinutes(_duration)
                    bcPickerEndTime.DateValue = EndDateTime.Date
                End If
            Else
                Dim _offset As Integer = 0
                ' The gap in whole minutes; CInt rounds, so seconds in either time are lost.
                ' Example: 1 Mar 09:00-10:00 moved to 3 Mar gives 60, and the range becomes 3 Mar
                ' 09:00-10:00.
                _offset = CInt((EndDateTime - StartDateTime).TotalMinutes)
                ' This test is true only when the offset is negative, that is, when the end lay
                ' before the start. In that case the end is written first, against the old start.
                ' Otherwise the start moves first, so the new end, never earlier than it, passes
                ' the setter's check.
                If (bcPickerStartTime.DateValue + StartDateTime.TimeOfDay).AddMinutes(_offset) < bcPickerStartTime.DateValue + StartDateTime.TimeOfDay Then
                    EndDateTime = (bcPickerStartTime.DateValue + StartDateTime.TimeOfDay).AddMinutes(_offset)
                    StartDateTime = bcPickerStartTime.DateValue + StartDateTime.TimeOfDay
                Else
                    StartDateTime = bcPickerStartTime.DateValue + StartDateTime.TimeOfDay
                    EndDateTime = (bcPickerStartTime.DateValue + StartDateTime.TimeOfDay).AddMinutes(_offset)
                End If
            End If
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "bcPickerStartTime_ValueChanged")
        End Try
    End Sub

    Private Sub bcPickerEndTime_ValueChanged(sender As Object, e As System.EventArgs)
        Try
            ' Only the date changes and the old time of day is kept. A date that puts the end
            ' before the start is refused by the setter, which restores the picker.
            EndDateTime = bcPickerEndTime.DateValue + EndDateTime.TimeOfDay
            SetValues()
            UpdateDuration()
        Catch ex As Exception
            LogError.Write(ex, "dtPickerEndTime_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Attached with Handles, so it keeps running while RemoveHandles has the others detached. The
    ''' end list is rebuilt each time it opens.
    ''' </summary>
    Private Sub cboEndTime_DropDown(sender As Object, e As System.EventArgs) Handles cboEndTime.DropDown
        Dim mCount As Integer
        Try
            cboEndTime.Items.Clear()
            ' On a same-day range the choices start at the start's minute of day and step by 30.
            ' For example, a 09:15 start gives 555, 585, and so on up to 1425 (23:45), so no
            ' earlier time is offered. Otherwise all 48 start-time entries are copied.
            If StartDateTime.Date = EndDateTime.Date Then
                mCount = StartDateTime.Hour * 60 + StartDateTime.Minute
                While (mCount < 1440)
                    cboEndTime.Items.Add(getMinuteItem(mCount))
                    mCount += 30
                End While
            Else
                For Each itm As Object In cboStartTime.Items
                    cboEndTime.Items.Add(getMinuteItem(itm.value))
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboEndTime_DropDown")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites loosely typed text in the combo into a full time and then stores it. The rules
    ''' depend on whether the culture's short time pattern ends in the AM/PM designator.
    ''' </summary>
    Private Sub ValidateTime(ByVal cboTime As Janus.Windows.EditControls.UIComboBox, ByVal StartTime As Boolean)
        Try
            If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                Dim Meridan As String = String.Empty
                ' A single character is taken as an hour: "9" becomes "9:00".
                If cboTime.Text.Length = 1 Then cboTime.Text = cboTime.Text + ":00"
                ' A lone A or P becomes " AM" or " PM". Replace runs on the uppercased text, so
                ' the whole entry ends up in upper case. Example: "930p" becomes "930 PM".
                If cboTime.Text.ToUpper.IndexOf("AM") = -1 And cboTime.Text.ToUpper.IndexOf("A") <> -1 Then cboTime.Text = cboTime.Text.ToUpper.Replace("A", " AM")
                If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("P") <> -1 Then cboTime.Text = cboTime.Text.ToUpper.Replace("P", " PM")
                ' When no AM/PM is given, the current clock decides: hour 12 and later gives PM,
                ' and anything before noon gives AM.
                If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("AM") = -1 Then If Now.TimeOfDay.Hours >= 12 Then cboTime.Text = cboTime.Text + " PM" Else cboTime.Text = cboTime.Text + " AM"
                ' With no colon, one is inserted according to length, counting the AM/PM suffix.
                ' "9 AM" (4) becomes "9:00 AM", "10 PM" (5, space third) becomes "10:00 PM", "930
                ' PM" (6) becomes "9:30 PM" and "1030 PM" (7) becomes "10:30 PM".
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
                ' In other cultures, "9" becomes "09:00", "14" becomes "14:00", "930" becomes
                ' "9:30" and "1430" becomes "14:30". Longer entries get a colon after their first
                ' one or two characters.
                If cboTime.Text.ToUpper.IndexOf(":") = -1 Then
                    If cboTime.Text.Length = 1 Then
                        cboTime.Text = "0" + cboTime.Text + ":00"
                    ElseIf cboTime.Text.Length = 2 Then
                        cboTime.Text = cboTime.Text + ":00"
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
            ' The typed time is parsed against a fixed date, and midnight of that date is
            ' subtracted, leaving minutes since midnight. Only the time of day changes; the stored
            ' date part is kept. The fixed date reads the same in month-first and day-first
            ' cultures. If the text still doesn't parse, the error is logged, the time stays as it
            ' was and the combo is set back to it.
            If StartTime Then StartDateTime = StartDateTime.Date.AddMinutes((Convert.ToDateTime("12/12/2012 " + cboTime.Text) - Convert.ToDateTime("12/12/2012 ")).TotalMinutes) Else EndDateTime = EndDateTime.Date.AddMinutes((Convert.ToDateTime("12/12/2012 " + cboTime.Text) - Convert.ToDateTime("12/12/2012 ")).TotalMinutes)
        Catch ex As Exception
            LogError.Write(ex, "ValidateTime")
            ' Handlers are detached so that writing the old time back into the combo doesn't fire
            ' them again.
            RemoveHandles()
            If StartTime Then cboTime.Text = StartDateTime.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern) Else cboTime.Text = EndDateTime.ToString(System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)
            AddHandles()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the range as text such as "1 days 2 hours 30 minutes", leaving out zero parts and
    ''' ignoring seconds. getTypedMinutes parses this same format back to the same count: 1440 + 120
    ''' + 30 = 1590.
    ''' </summary>
    Private Sub UpdateDuration()
        Try
            ' An end before the start leaves the text as it was. A start or end still at
            ' Date.MinValue, the value the fields hold until first assigned, clears it.
            ' DurationChanged is raised in every branch.
            If EndDateTime < StartDateTime Then
            ElseIf EndDateTime <> Date.MinValue And StartDateTime <> Date.MinValue Then
                Dim NewValue As String = String.Empty
                If (EndDateTime - StartDateTime).Days > 0 Then
                    NewValue += (EndDateTime - StartDateTime).Days.ToString + " days "
                End If
                If (EndDateTime - StartDateTime).Hours > 0 Then
                    NewValue += (EndDateTime - StartDateTime).Hours.ToString + " hours "
                End If
                If (EndDateTime - StartDateTime).Minutes > 0 Then
                    NewValue += (EndDateTime - StartDateTime).Minutes.ToString + " minutes"
                End If
                ' An equal start and end, or a gap under one minute, shows "0 minutes".
                If NewValue = String.Empty Then NewValue = "0 minutes"
                cboDuration.Text = NewValue
            Else
                cboDuration.Text = ""
            End If
            RaiseEvent DurationChanged(Me, New EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "UpdateDuration")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one duration preset: Value is the minute count and Name is the same text
    ''' UpdateDuration produces. For example, 90 gives "1 hours 30 minutes" and 1440 gives "1 days
    ''' ". On failure it logs and returns Nothing.
    ''' </summary>
    Private Function getDurationItem(ByVal minutes As Integer) As Object
        Try
            Dim TS As New TimeSpan(0, minutes, 0)
            Dim NewValue As String = String.Empty
            If TS.Days > 0 Then
                NewValue += TS.Days.ToString + " days "
            End If
            If TS.Hours > 0 Then
                NewValue += TS.Hours.ToString + " hours "
            End If
            If TS.Minutes > 0 Then
                NewValue += TS.Minutes.ToString + " minutes"
            End If
            If NewValue = String.Empty Then NewValue = "0 minutes"
            Return New Objects.ObjectNamed(minutes, NewValue)
        Catch ex As Exception
            LogError.Write(ex, "getDurationItem")
        End Try
        Return Nothing
    End Function

    Private Function getMinuteItem(ByVal minutes As Integer) As Object
        Try
            Dim TS As New TimeSpan(0, minutes, 0)
            ' The label is today's midnight plus the minutes, in the current culture's short time
            ' format; for example, 570 shows as 9:30 AM or 09:30.
            Return New Objects.ObjectNamed(minutes, (Now.Date.AddMinutes(minutes)).ToShortTimeString)
        Catch ex As Exception
            LogError.Write(ex, "getMinuteItem")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes straight through on every change, including changes caused by GetValues loading the
    ''' flag from the same object. Like chkUseBanner_CheckedChanged below, it is attached with
    ''' Handles and stays active while the other handlers are detached.
    ''' </summary>
    Private Sub chkisTimeless_CheckedChanged(sender As Object, e As EventArgs) Handles chkisTimeless.CheckedChanged
        If Activity Is Nothing Then
            ActivityTemplate.IsTimeless = chkisTimeless.Checked
        Else
            Activity.IsTimeless = chkisTimeless.Checked
        End If
    End Sub

    Private Sub chkUseBanner_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseBanner.CheckedChanged
        If Activity Is Nothing Then
            ActivityTemplate.UseAllDayBanner = chkUseBanner.Checked
        Else
            Activity.UseAllDayBanner = chkUseBanner.Checked
        End If
    End Sub

    Private Sub usrDateTimePickerRange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Numbers with no unit letter after them use a default unit taken from the whole text: hours
    ''' if an H appears anywhere, else days if a D appears, else minutes. So "2.5 h" gives 150, and
    ''' "1 hours 30" gives 60 + 30 × 60 = 1860, because the unlabeled 30 takes the hours default.
    ''' </summary>
    Private Function getTypedMinutes(ByVal text As String) As Integer
        Dim defaultFactor As Integer = 1
        If text.ToUpper.Contains("H") Then
            defaultFactor = 60
        ElseIf text.ToUpper.Contains("D") Then
            defaultFactor = 1440
        End If
        Dim total As Double = 0
        ' Each match is an optional minus, digits with an optional decimal part, and at most one
        ' letter after any spaces. In "30 minutes" only the M is captured, and the rest of the
        ' word is skipped.
        For Each m As Match In Regex.Matches(text.ToUpper, "(-?\d+(?:\.\d+)?)\s*([A-Z]?)")
            Select Case m.Groups(2).Value
                Case "D" : total += Val(m.Groups(1).Value) * 1440
                Case "H" : total += Val(m.Groups(1).Value) * 60
                Case "M" : total += Val(m.Groups(1).Value)
                Case Else : total += Val(m.Groups(1).Value) * defaultFactor
            End Select
        Next
        ' The sum is rounded to the nearest whole minute, with halves going to the even number, so
        ' "1.5" gives 2 and "2.5" gives 2. A total too large for Integer throws, and the calling
        ' handler logs it.
        Return Convert.ToInt32(total)
    End Function
End Class
