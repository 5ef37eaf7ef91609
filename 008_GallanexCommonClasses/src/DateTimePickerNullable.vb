' A nullable date-and-time entry control: a masked text box holds the date, a combo box holds the
' time (typed, or picked from half-hour steps), and a button opens a calendar popup. Value and
' Text read and write the two boxes together; Value writes the date in the current culture's short
' pattern padded to two-digit day and month, and reads it back by parsing the joined text. The
' current culture chooses both the date mask for year-first patterns and whether the time list is
' 12- or 24-hour. SetUIElements lays out the parts when the control is built and again whenever
' the date box resizes. The nested popup form writes the user's choice back through the owner's
' Value.
Option Strict On

Public Class DateTimePickerNullable
    ''' <summary>
    ''' Raised from MaskedTextBox1's TextChanged, so only edits to the date box fire it; changing
    ''' the time box alone does not.
    ''' </summary>
    Event TextChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Popup created on the first button press and reused after that, so it keeps its state between
    ''' openings.
    ''' </summary>
    Private Cal As Calendar
    Private Const BorderThickness As Integer = 1

    Public Property Transparent() As System.Drawing.Color
        Get

        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property
    ''' <summary>
    ''' Colour goes to both the date box and the calendar button, but is read back from the date box
    ''' only.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Set(ByVal value As Color)
            MaskedTextBox1.BackColor = value
            btnCal.BackColor = value
        End Set
        Get
            Return MaskedTextBox1.BackColor
        End Get
    End Property
    Public Overrides Property ForeColor() As Color
        Set(ByVal value As Color)
            MaskedTextBox1.ForeColor = value
        End Set
        Get
            Return MaskedTextBox1.ForeColor
        End Get
    End Property
    ''' <summary>
    ''' True only when the date box text parses as a date; the time box is not checked, so a bad
    ''' time still counts as having a date.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property HasDate() As Boolean
        Get
            Return IsDate(MaskedTextBox1.Text)
        End Get
    End Property
    Public Overrides Property Text() As String
        Set(ByVal value As String)
            ' Longer input is split at the mask's character count. With a 10-character mask and a
            ' 16-character value, the first 10 characters go to the date box and the trimmed
            ' remainder to the time box. Shorter or null input only replaces the date and leaves
            ' the time box as it was.
            If value IsNot Nothing AndAlso value.Length > MaskedTextBox1.Mask.Length Then
                MaskedTextBox1.Text = value.Substring(0, MaskedTextBox1.Mask.Length)
                cboTime.Text = value.Substring(MaskedTextBox1.Mask.Length).Trim()
            Else
                MaskedTextBox1.Text = value
            End If
        End Set
        Get
            ' The date and time are joined with a space, so an empty time leaves a trailing space.
            ' The setter splits them again at the end of the date mask.
            Return MaskedTextBox1.Text + " " + cboTime.Text
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property Value() As Nullable(Of DateTime)
        Set(ByVal value As Nullable(Of DateTime))
            ' An empty Nullable fails IsDate and falls to the Else branch, which clears both
            ' boxes.
            If IsDate(value) Then
                Dim Format As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                ' Single-letter month and day codes are doubled so the text always fills the
                ' mask's two-digit slots. With a pattern of M/d/yyyy the format becomes
                ' MM/dd/yyyy, so a month of 3 is written as 03.
                If Not Format.Contains("MM") Then
                    Format = Format.Replace("M", "MM")
                End If
                If Not Format.Contains("dd") Then
                    Format = Format.Replace("d", "dd")
                End If
                MaskedTextBox1.Text = CDate(value).ToString(Format)
                ' The time box is always overwritten as well, so setting a date-only value shows
                ' that value's time of day, which is midnight for a plain date.
                cboTime.Text = CDate(value).ToShortTimeString()
            Else
                MaskedTextBox1.Text = ""
                cboTime.Text = ""
            End If
        End Set
        Get
            If Me.HasDate Then
                ' HasDate checks only the date part. An empty time, or one that does not parse
                ' with the date, gives midnight.
                Dim Result As Date
                If Date.TryParse(MaskedTextBox1.Text + " " + cboTime.Text, Result) Then Return Result
                Return CDate(MaskedTextBox1.Text)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' SetUIElements runs before the time list is filled; the culture test below fills the list
    ''' once and nothing clears it later.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetUIElements()

        'initialize our combobox
        If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
            ' A short time pattern ending in the AM/PM designator selects this 48-entry 12-hour
            ' list in half-hour steps; any other pattern gets the matching 24-hour list below.
            cboTime.Items.Add("12:00 AM")
            cboTime.Items.Add("12:30 AM")
            cboTime.Items.Add("1:00 AM")
            cboTime.Items.Add("1:30 AM")
            cboTime.Items.Add("2:00 AM")
            cboTime.Items.Add("2:30 AM")
            cboTime.Items.Add("3:00 AM")
            cboTime.Items.Add("3:30 AM")
            cboTime.Items.Add("4:00 AM")
            cboTime.Items.Add("4:30 AM")
            cboTime.Items.Add("5:00 AM")
            cboTime.Items.Add("5:30 AM")
            cboTime.Items.Add("6:00 AM")
            cboTime.Items.Add("6:30 AM")
            cboTime.Items.Add("7:00 AM")
            cboTime.Items.Add("7:30 AM")
            cboTime.Items.Add("8:00 AM")
            cboTime.Items.Add("8:30 AM")
            cboTime.Items.Add("9:00 AM")
            cboTime.Items.Add("9:30 AM")
            cboTime.Items.Add("10:00 AM")
            cboTime.Items.Add("10:30 AM")
            cboTime.Items.Add("11:00 AM")
            cboTime.Items.Add("11:30 AM")
            cboTime.Items.Add("12:00 PM")
            cboTime.Items.Add("12:30 PM")
            cboTime.Items.Add("1:00 PM")
            cboTime.Items.Add("1:30 PM")
            cboTime.Items.Add("2:00 PM")
            cboTime.Items.Add("2:30 PM")
            cboTime.Items.Add("3:00 PM")
            cboTime.Items.Add("3:30 PM")
            cboTime.Items.Add("4:00 PM")
            cboTime.Items.Add("4:30 PM")
            cboTime.Items.Add("5:00 PM")
            cboTime.Items.Add("5:30 PM")
            cboTime.Items.Add("6:00 PM")
            cboTime.Items.Add("6:30 PM")
            cboTime.Items.Add("7:00 PM")
            cboTime.Items.Add("7:30 PM")
            cboTime.Items.Add("8:00 PM")
            cboTime.Items.Add("8:30 PM")
            cboTime.Items.Add("9:00 PM")
            cboTime.Items.Add("9:30 PM")
            cboTime.Items.Add("10:00 PM")
            cboTime.Items.Add("10:30 PM")
            cboTime.Items.Add("11:00 PM")
            cboTime.Items.Add("11:30 PM")
        Else
            ' The same 48 half-hour steps in zero-padded 24-hour form.
            cboTime.Items.Add("00:00")
            cboTime.Items.Add("00:30")
            cboTime.Items.Add("01:00")
            cboTime.Items.Add("01:30")
            cboTime.Items.Add("02:00")
            cboTime.Items.Add("02:30")
            cboTime.Items.Add("03:00")
            cboTime.Items.Add("03:30")
            cboTime.Items.Add("04:00")
            cboTime.Items.Add("04:30")
            cboTime.Items.Add("05:00")
            cboTime.Items.Add("05:30")
            cboTime.Items.Add("06:00")
            cboTime.Items.Add("06:30")
            cboTime.Items.Add("07:00")
            cboTime.Items.Add("07:30")
            cboTime.Items.Add("08:00")
            cboTime.Items.Add("08:30")
            cboTime.Items.Add("09:00")
            cboTime.Items.Add("09:30")
            cboTime.Items.Add("10:00")
            cboTime.Items.Add("10:30")
            cboTime.Items.Add("11:00")
            cboTime.Items.Add("11:30")
            cboTime.Items.Add("12:00")
            cboTime.Items.Add("12:30")
            cboTime.Items.Add("13:00")
            cboTime.Items.Add("13:30")
            cboTime.Items.Add("14:00")
            cboTime.Items.Add("14:30")
            cboTime.Items.Add("15:00")
            cboTime.Items.Add("15:30")
            cboTime.Items.Add("16:00")
            cboTime.Items.Add("16:30")
            cboTime.Items.Add("17:00")
            cboTime.Items.Add("17:30")
            cboTime.Items.Add("18:00")
            cboTime.Items.Add("18:30")
            cboTime.Items.Add("19:00")
            cboTime.Items.Add("19:30")
            cboTime.Items.Add("20:00")
            cboTime.Items.Add("20:30")
            cboTime.Items.Add("21:00")
            cboTime.Items.Add("21:30")
            cboTime.Items.Add("22:00")
            cboTime.Items.Add("22:30")
            cboTime.Items.Add("23:00")
            cboTime.Items.Add("23:30")
        End If
    End Sub

    ''' <summary>
    ''' Repaints the whole control when the date box gains or loses focus.
    ''' </summary>
    Private Sub MaskedTextBox1_GotFocus() Handles MaskedTextBox1.GotFocus
        Me.Invalidate()
    End Sub

    Private Sub MaskedTextBox1_LostFocus() Handles MaskedTextBox1.LostFocus
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Computes the layout from the current sizes of the child controls. It also runs on every
    ''' resize of the date box, so any layout change must stay consistent with repeated calls.
    ''' </summary>
    Private Sub SetUIElements()
        Try
            ' A year-first short date pattern gets a 4-2-2 digit mask joined by the culture's date
            ' separator. Any other pattern keeps the mask the date box already has.
            If System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.ToUpper.StartsWith("Y") Then
                MaskedTextBox1.Mask = "0000" + System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator + "00" + System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator + "00"
            End If

            MaskedTextBox1.BringToFront()
            btnCal.BringToFront()
            ' Both of these start hidden on every call, and only the derived type's settings below
            ' can show the time box again.
            lblAge.Visible = False
            cboTime.Visible = False
            ' Only a CalendarComboGallanex has the time settings below. On any other type the time
            ' list stays hidden because it was hidden just above.
            If Not TypeOf Me Is Gallanex.Common.Classes.CustomControls.CalendarComboGallanex Then Exit Sub
            With CType(Me, Gallanex.Common.Classes.CustomControls.CalendarComboGallanex)

                ' Time-only mode lays the time box over the whole control at the origin, covering
                ' the date box and the button.
                If .ShowOnlyTime Then
                    cboTime.Visible = True
                    cboTime.Location = New System.Drawing.Point(0, 0)
                    cboTime.Size = Me.Size()
                    cboTime.BringToFront()
                Else
                    ' The button is sized and placed inside the right edge of the date box. For
                    ' example, a 170-pixel-wide date box with a 20-pixel button puts the button's
                    ' left edge at 170 - 20 - 1 + 6 = 155.
                    btnCal.Height = cboTime.Height - 2
                    btnCal.Left = MaskedTextBox1.Width - btnCal.Width - 1 + 6
                    btnCal.Top = 1

                    'if we're using dates and times and
                    'make sure the time picker is visible
                    If .ShowTime Then
                        cboTime.Width = 85
                        cboTime.Height = MaskedTextBox1.Height
                        ' The 85-pixel time box ends at the button's left edge. With the numbers
                        ' above, its left edge is 155 - 85 = 70, so it sits over the right part of
                        ' the date box.
                        cboTime.Left = MaskedTextBox1.Width - btnCal.Width - 1 + 6 - cboTime.Width
                        cboTime.Top = 0
                        cboTime.Visible = True
                        'And the textbox doesn't cover it up
                        cboTime.BringToFront()
                    Else
                        ' With no time shown, zero width and sending to back keep the time box
                        ' from covering the date box.
                        cboTime.Width = 0
                        cboTime.Visible = False
                        cboTime.SendToBack()
                    End If
                End If
            End With

        Catch ex As Exception
            ' Layout errors are logged here and not rethrown, so the control stays usable with a
            ' partial layout.
            Gallanex.Common.Utilities.LogError.Write(ex, "DateTimePickerNullable:SetUIElements")
        End Try
    End Sub

    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnCal.MouseDown
        ' Pressing again while the popup is open does nothing, which keeps a single dialog
        ' showing.
        If Cal Is Nothing Then
            Cal = New Calendar(Me)
        End If
        If Cal.Visible Then
            Exit Sub
        End If
        ' The popup starts on the typed date if it parses; otherwise it gets an empty value, and
        ' its setter turns that into today.
        If IsDate(MaskedTextBox1.Text) Then
            Cal.SelectedDate = CDate(MaskedTextBox1.Text)
        Else
            Cal.SelectedDate = Nothing
        End If
        ' The popup opens 19 pixels below the button's top-left corner, in screen coordinates. Its
        ' StartPosition is Manual, so this location is used as given.
        Cal.Location = btnCal.PointToScreen(New System.Drawing.Point(0, 19))
        ' If the popup would run past the bottom of the primary screen, it is moved up to end at
        ' that edge. Only the primary screen's height is checked.
        If Cal.Location.Y + Cal.Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Cal.Location = New Point(Cal.Location.X, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Cal.Height)
        End If

        ' ShowDialog blocks until the popup closes. By then the popup has already written any
        ' choice into Value, and focus is returned to the date box.
        Cal.ShowDialog()
        MaskedTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Keeps the control exactly as tall as the time combo box whenever it is resized.
    ''' </summary>
    Private Sub EVDEVANDateTimePicker_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Height = cboTime.Height
    End Sub

    Private Sub MaskedTextBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.Resize
        SetUIElements()
    End Sub

    Private Sub MaskedTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.TextChanged
        RaiseEvent TextChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Normalises loosely typed times when the time box is validated. Any exception here is
    ''' swallowed, so whatever text is left stays in the box.
    ''' </summary>
    Private Sub cboTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTime.Validating
        Try
            ' A bare single digit such as 9 becomes 9:00.
            If cboTime.Text.Length = 1 Then
                cboTime.Text = cboTime.Text & ":00"
            End If
            ' A lone A or P is expanded to a spaced designator on upper-cased text, so 930p
            ' becomes 930 PM.
            If cboTime.Text.ToUpper.IndexOf("AM") = -1 And cboTime.Text.ToUpper.IndexOf("A") <> -1 Then
                cboTime.Text = cboTime.Text.ToUpper.Replace("A", " AM")
            End If
            If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("P") <> -1 Then
                cboTime.Text = cboTime.Text.ToUpper.Replace("P", " PM")
            End If
            ' Under a 12-hour culture a time typed with no designator takes AM or PM from the
            ' current clock hour, not from the digits. At 14:00, 9:00 becomes 9:00 PM.
            If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") AndAlso cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("AM") = -1 Then
                If Now.TimeOfDay.Hours >= 12 Then
                    cboTime.Text = cboTime.Text & " PM"
                Else
                    cboTime.Text = cboTime.Text & " AM"
                End If
            End If
            ' The colon is added by the length of the text after the designator step. 11 AM (5
            ' characters) becomes 11:00 AM, 930 PM (6) becomes 9:30 PM, and 1130 AM (7) becomes
            ' 11:30 AM. Other lengths are left unchanged.
            If cboTime.Text.ToUpper.IndexOf(":") = -1 Then
                If cboTime.Text.Length = 5 Then
                    cboTime.Text = cboTime.Text.Substring(0, 2) & ":00" & cboTime.Text.Substring(2)
                ElseIf cboTime.Text.Length = 6 Then
                    cboTime.Text = cboTime.Text.Substring(0, 1) & ":" & cboTime.Text.Substring(1)
                ElseIf cboTime.Text.Length = 7 Then
                    cboTime.Text = cboTime.Text.Substring(0, 2) & ":" & cboTime.Text.Substring(2)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The popup form holding a month calendar plus "Clear date" and "Close" links; it reports back
    ''' only by setting the owning picker's Value.
    ''' </summary>
    Protected Class Calendar
        Inherits Form

        Private MyPicker As DateTimePickerNullable
        Private WithEvents Label1 As Label
        Private WithEvents label2 As Label
        Private WithEvents MonthCalendar1 As MonthCalendar

        ''' <summary>
        ''' The owner is kept so that the click and selection handlers can write to its Value.
        ''' </summary>
        Sub New(ByRef Picker As DateTimePickerNullable)
            MyPicker = Picker
            MonthCalendar1 = New MonthCalendar
            Label1 = New Label
            label2 = New System.Windows.Forms.Label
            ' Layout is suspended while the children are configured, then resumed once at the end.
            Me.SuspendLayout()
            '
            'MonthCalendar1
            '
            Me.MonthCalendar1.Location = New System.Drawing.Point(0, 0)
            Me.MonthCalendar1.Margin = New System.Windows.Forms.Padding(0)
            Me.MonthCalendar1.MaxSelectionCount = 1
            Me.MonthCalendar1.Name = "MonthCalendar1"
            Me.MonthCalendar1.ShowTodayCircle = False
            Me.MonthCalendar1.TabIndex = 0
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
            Me.Label1.Location = New System.Drawing.Point(2, 163)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(55, 13)
            Me.Label1.TabIndex = 1
            Me.Label1.Text = "Clear date"
            '
            'label2
            '
            Me.label2.AutoSize = True
            Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.label2.ForeColor = System.Drawing.SystemColors.HotTrack
            Me.label2.Location = New System.Drawing.Point(192, 163)
            Me.label2.Name = "Label2"
            Me.label2.Size = New System.Drawing.Size(33, 13)
            Me.label2.TabIndex = 2
            Me.label2.Text = "Close"
            '
            'CalendarPopup
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            ' The 227x180 client area fits the calendar at the top, with both links on a row at
            ' y=163 below it.
            Me.ClientSize = New System.Drawing.Size(227, 180)
            Me.ControlBox = False
            Me.Controls.Add(Me.Label1)
            Me.Controls.Add(Me.label2)
            Me.Controls.Add(Me.MonthCalendar1)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "CalendarPopup"
            Me.ShowIcon = False
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.ResumeLayout(False)

        End Sub

        ''' <summary>
        ''' The three child controls are disposed first; Finally makes sure the base form is
        ''' disposed even if one of them throws.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    Me.Label1.Dispose()
                    Me.label2.Dispose()
                    Me.MonthCalendar1.Dispose()
                End If

            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        Public Property SelectedDate() As Nullable(Of DateTime)
            Get
                If IsDate(Me.MonthCalendar1.SelectionStart) Then
                    Return CDate(Me.MonthCalendar1.SelectionStart)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of DateTime))
                ' An empty value moves the calendar to the current date instead of leaving it on
                ' an old selection.
                If IsDate(value) Then
                    Me.MonthCalendar1.SetDate(CDate(value))
                Else
                    Me.MonthCalendar1.SetDate(Now)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Assigning an empty Nullable goes through the owner's Value setter, which clears both the
        ''' date and the time box.
        ''' </summary>
        Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
            Me.MyPicker.Value = New Nullable(Of DateTime)
            Me.Close()
        End Sub

        ''' <summary>
        ''' Closes without changing the owner, so the typed date and time stay as they were.
        ''' </summary>
        Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles label2.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' Because MaxSelectionCount is 1, e.Start is the single picked day. Writing it through
        ''' Value also resets the time box to that date's time of day.
        ''' </summary>
        Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
            Me.MyPicker.Value = e.Start
            Me.Close()
        End Sub
    End Class

End Class
