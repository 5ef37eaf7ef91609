' Provides a nullable date entry control. A masked text box holds the date, an optional combo box
' holds a half-hour time, and a button opens a popup calendar form. The constructor fills the time
' list for the current culture and calls SetUIElements, which lays out the parts and runs again
' whenever the text box resizes. Date and time are read and written together through Value and
' Text. The nested Calendar form is created on the first button press and seeded from the text
' box; it writes the chosen date, or a cleared value, back through the picker's Value setter
' before closing.
Imports System.Threading
Imports System.Globalization

Imports Gallanex.Common.Classes.CustomControls
Public Class DateTimePickerNullable

#Region " Properties and Events "
    ''' <summary>
    ''' Shadows the base TextChanged so listeners hear about edits in the date box. It is raised
    ''' only from MaskedTextBox1_TextChanged, so picking a time on its own does not raise it.
    ''' </summary>
    Public Shadows Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Property Transparent() As System.Drawing.Color
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property
    ''' <summary>
    ''' The color goes to both the text box and the calendar button so they match, while the getter
    ''' reads the text box alone.
    ''' </summary>
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MaskedTextBox1.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MaskedTextBox1.BackColor = Value
            btnCal.BackColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Only the date text takes this color; the button and the time list keep their own.
    ''' </summary>
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return MaskedTextBox1.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MaskedTextBox1.ForeColor = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the masked text parses as a date, so a half-filled mask counts as having no
    ''' date.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property HasDate() As Boolean
        Get
            Return IsDate(MaskedTextBox1.Text)
        End Get
    End Property
    Public Overrides Property Text() As String
        Get
            ' The time part is appended here, and the setter below splits it off after the date mask.
            Return MaskedTextBox1.Text & " " & cboTime.Text
        End Get
        Set(ByVal Value As String)
            ' Input longer than the mask is split at the mask length. With a ten-character mask
            ' such as 00/00/0000, a full date followed by " 13:30" puts its first ten characters
            ' in the box and the trimmed rest, 13:30, in the time list. Shorter or null input goes
            ' to the box alone and leaves the time untouched.
            If Value IsNot Nothing AndAlso Value.Length > MaskedTextBox1.Mask.Length Then
                MaskedTextBox1.Text = Value.Substring(0, MaskedTextBox1.Mask.Length)
                cboTime.Text = Value.Substring(MaskedTextBox1.Mask.Length).Trim()
            Else
                MaskedTextBox1.Text = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing means no date. The property is hidden from the property grid and shadows any base
    ''' Value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Shadows Property Value() As Nullable(Of Date)
        Get
            ' Only the date box decides emptiness; the time list can never make the result Nothing
            ' on its own.
            If HasDate() Then
                ' With an empty time list, or one that does not parse, this is midnight of the
                ' typed date.
                Dim Result As Date
                If Date.TryParse(MaskedTextBox1.Text & " " & cboTime.Text, Result) Then Return Result
                Return Convert.ToDateTime(MaskedTextBox1.Text)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Nullable(Of Date))
            ' IsDate on a nullable holding Nothing is False, so assigning Nothing clears both the
            ' date box and the time list.
            If IsDate(Value) Then
                Dim ShortDatePattern As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                ' The mask expects two digits each for day and month, so single-letter patterns
                ' are widened: M/d/yyyy becomes MM/dd/yyyy and d/M/yyyy becomes dd/MM/yyyy,
                ' keeping leading zeros in the mask slots.
                If Not ShortDatePattern.Contains("MM") Then ShortDatePattern = ShortDatePattern.Replace("M", "MM")
                If Not ShortDatePattern.Contains("dd") Then ShortDatePattern = ShortDatePattern.Replace("d", "dd")
                MaskedTextBox1.Text = Convert.ToDateTime(Value).ToString(ShortDatePattern)
                ' The time is written in the culture's short time format, the same culture setting
                ' that chose between the 12-hour and 24-hour lists.
                cboTime.Text = Convert.ToDateTime(Value).ToShortTimeString
            Else
                MaskedTextBox1.Text = ""
                cboTime.Text = ""
            End If
        End Set
    End Property
#End Region

#Region "Instance Fields/Variables"

    ''' <summary>
    ''' The popup calendar is created on the first button press and reused for later presses.
    ''' </summary>
    Private Cal As Calendar
    ''' <summary>
    ''' A one-pixel border, subtracted when placing the button and the time list.
    ''' </summary>
    Const BorderThickness As Int32 = 1
#End Region

#Region "KMSDateTimePicker Constructor"
    Public Sub New()
        MyBase.new()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Custom initializations go here
        Me.SetUIElements()
        ' A short time pattern ending in tt uses an AM/PM designator, so the list gets 12-hour
        ' entries; otherwise it gets 24-hour ones. Both lists hold 48 half-hour steps starting at
        ' midnight.
        If Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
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
#End Region

#Region "Private Methods/Subs"

    ''' <summary>
    ''' Repaints the whole control when focus enters or leaves the date box.
    ''' </summary>
    Private Sub MaskedTextBox1_GotFocus() Handles MaskedTextBox1.GotFocus
        Me.Invalidate()
    End Sub

    Private Sub MaskedTextBox1_LostFocus() Handles MaskedTextBox1.LostFocus
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Positions the button and time list to suit the runtime type and its ShowTime/ShowOnlyTime
    ''' flags, and sets a year-first mask where the culture needs one. It runs from the constructor
    ''' and on every text box resize, so the layout follows the box width.
    ''' </summary>
    Private Sub SetUIElements()
        Try
            ' Year-first cultures get a 4-2-2 digit mask joined by the culture's date separator;
            ' for other patterns the mask already on the box is kept.
            If CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.ToUpper.StartsWith("Y") Then
                MaskedTextBox1.Mask = "0000" & CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator & "00" & CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator & "00"
            End If
            MaskedTextBox1.BringToFront()
            btnCal.BringToFront()
            lblAge.Visible = False
            cboTime.Visible = False
            ' A TimePicker shows an 85-pixel time list ending where the button would start.
            ' Example: text box width 120 and button width 20 give 120-20-1+6 = 105, so the list's
            ' left edge is 105-85 = 20.
            If TypeOf Me Is CustomControls.TimePicker Then
                cboTime.Visible = True
                cboTime.Location = New System.Drawing.Point(0, 0)
                cboTime.Size = Me.Size
                cboTime.BringToFront()
                'separated button from textbox because of MaskedTextbox behaviour on indents.
                cboTime.Width = 85
                cboTime.Height = MaskedTextBox1.Height
                cboTime.Left = MaskedTextBox1.Width - btnCal.Width - BorderThickness + 6 - cboTime.Width
                cboTime.Top = 0
                cboTime.Visible = True
                cboTime.BringToFront()
            Else
                ' Plain pickers show only the button, placed at the right end of the text box and
                ' two border widths shorter than the time list. The time list is hidden and given
                ' zero width.
                If Not TypeOf Me Is CalendarComboGallanex Then
                    btnCal.Height = cboTime.Height - BorderThickness * 2
                    btnCal.Left = MaskedTextBox1.Width - btnCal.Width - BorderThickness + 6
                    btnCal.Top = 1
                    cboTime.Width = 0
                    cboTime.Visible = False
                    cboTime.SendToBack()
                Else
                    ' In time-only mode the time list covers the whole control.
                    If CType(Me, CalendarComboGallanex).ShowOnlyTime Then
                        cboTime.Visible = True
                        cboTime.Location = New System.Drawing.Point(0, 0)
                        cboTime.Size = Me.Size
                        cboTime.BringToFront()
                        'separated button from textbox because of MaskedTextbox behaviour on indents.
                    Else
                        btnCal.Height = cboTime.Height - BorderThickness * 2
                        btnCal.Left = MaskedTextBox1.Width - btnCal.Width - BorderThickness + 6
                        btnCal.Top = 1
                        ' With ShowTime, the time list sits just left of the button, using the
                        ' same offsets as the TimePicker layout.
                        If CType(Me, CalendarComboGallanex).ShowTime Then
                            cboTime.Width = 85
                            cboTime.Height = MaskedTextBox1.Height
                            cboTime.Left = MaskedTextBox1.Width - btnCal.Width - BorderThickness + 6 - cboTime.Width
                            cboTime.Top = 0
                            cboTime.Visible = True
                            cboTime.BringToFront()
                        Else
                            cboTime.Width = 0
                            cboTime.Visible = False
                            cboTime.SendToBack()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Layout errors are logged and not rethrown, so construction and resizing carry on.
            Utilities.LogError.Write(ex, "DateTimePickerNullable:SetUIElements")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the calendar popup under the button, seeded with the typed date when there is one.
    ''' </summary>
    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCal.MouseDown
        If Cal Is Nothing Then Cal = New Calendar(Me)
        ' Returning early when the calendar is already shown stops a second press from reopening
        ' the modal popup.
        If Cal.Visible Then Exit Sub
        If IsDate(MaskedTextBox1.Text) Then
            Cal.SelectedDate = Convert.ToDateTime(MaskedTextBox1.Text)
        Else
            ' Nothing makes the calendar open on today, through its SelectedDate setter.
            Cal.SelectedDate = Nothing
        End If
        ' The popup opens 19 pixels below the button's top-left corner, in screen coordinates. If
        ' it would run past the bottom of the primary screen, it is moved up so its lower edge
        ' meets the screen edge: with screen height 1080 and calendar height 200, a Y of 950
        ' becomes 880.
        Cal.Location = btnCal.PointToScreen(New Point(0, 19))
        If Cal.Location.Y + Cal.Height > Screen.PrimaryScreen.Bounds.Height Then
            Cal.Location = New Point(Cal.Location.X, Screen.PrimaryScreen.Bounds.Height - Cal.Height)
        End If
        ' The dialog is modal. The calendar sets Value itself before closing, and focus then
        ' returns to the date box.
        Cal.ShowDialog()
        MaskedTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Ties the control's height to the time list's height, whatever height it is given.
    ''' </summary>
    Private Sub KMSDateTimePicker_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Height = cboTime.Height
    End Sub

    Private Sub MaskedTextBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.Resize
        'reset location and size of button and textbox
        SetUIElements()
    End Sub

    Private Sub MaskedTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.TextChanged
        RaiseEvent TextChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Normalizes a typed time as the list loses focus. Any exception is swallowed, leaving the
    ''' text as it stands at that point.
    ''' </summary>
    Private Sub cboTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTime.Validating
        Try
            ' A single digit such as 9 becomes 9:00 before the designator checks.
            If cboTime.Text.Length = 1 Then 'just a number
                cboTime.Text &= ":00"
            End If
            ' A bare A or P is expanded to a spaced designator, so 930a becomes 930 AM and 10p
            ' becomes 10 PM.
            If cboTime.Text.ToUpper.IndexOf("AM") = (-1) And (cboTime.Text.ToUpper.IndexOf("A") <> (-1)) Then
                cboTime.Text = cboTime.Text.ToUpper.Replace("A", " AM")
            End If
            If cboTime.Text.ToUpper.IndexOf("PM") = (-1) And (cboTime.Text.ToUpper.IndexOf("P") <> (-1)) Then
                cboTime.Text = cboTime.Text.ToUpper.Replace("P", " PM")
            End If
            ' In 12-hour cultures, a time with no designator gets the half of the day the clock is
            ' in now.
            If Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                If (cboTime.Text.ToUpper.IndexOf("PM") = (-1)) And (cboTime.Text.ToUpper.IndexOf("AM") = (-1)) Then
                    If Now.TimeOfDay.Hours >= 12 Then
                        cboTime.Text &= " PM"
                    Else
                        cboTime.Text &= " AM"
                    End If
                End If
            Else
            End If
            ' Missing colons are inserted by length: 10 PM (5 characters) becomes 10:00 PM, 930 AM
            ' (6) becomes 9:30 AM, and 1030 PM (7) becomes 10:30 PM. Other lengths are left as
            ' typed.
            If cboTime.Text.ToUpper.IndexOf(":") = (-1) Then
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
    ''' Borderless popup form built in code from a month calendar and two link-style labels. It
    ''' keeps a reference to its picker so that choosing a date or clearing it writes straight to
    ''' the picker's Value.
    ''' </summary>
    Protected Class Calendar
        Inherits Form

#Region "Instance Fields/Properties"

        Private MyPicker As DateTimePickerNullable
        Private WithEvents Label1 As Label
        Private WithEvents label2 As Label
        Private WithEvents MonthCalendar1 As MonthCalendar

        ''' <summary>
        ''' Stores the owning picker and builds the child controls first; they are added to the form
        ''' inside the layout suspension below.
        ''' </summary>
        Public Sub New(ByRef Picker As DateTimePickerNullable)
            MyPicker = Picker
            ' Initialize MonthCalendar1
            MonthCalendar1 = New MonthCalendar
            With MonthCalendar1
                .Location = New System.Drawing.Point(0, 0)
                .Margin = New Padding(0)
                ' Allows only a single selected day, so SelectionStart is the picked date.
                .MaxSelectionCount = 1
                .Name = "MonthCalendar1"
                .ShowTodayCircle = False
                .TabIndex = 0

            End With

            ' Initialize Label1
            Label1 = New Label
            With Label1
                .AutoSize = True
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.SystemColors.HotTrack
                ' Both labels sit on one row at Y 163, below the calendar and inside the 180-pixel
                ' client height: Clear date on the left and Close at X 192.
                .Location = New System.Drawing.Point(2, 163)
                .Name = "Label1"
                .Size = New System.Drawing.Size(55, 13)
                .TabIndex = 1
                .Text = "Clear date"

            End With

            ' Initialize Label2
            label2 = New Label
            With label2
                .AutoSize = True
                .Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                .ForeColor = System.Drawing.SystemColors.HotTrack
                .Location = New System.Drawing.Point(192, 163)
                .Name = "Label2"
                .Size = New System.Drawing.Size(33, 13)
                .TabIndex = 2
                .Text = "Close"

            End With

            Me.SuspendLayout()

            ' Initialize Calendar
            With Me
                .AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
                .AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
                .ClientSize = New System.Drawing.Size(227, 180)
                ' With no control box, clicking a label or selecting a date is how the code closes
                ' the form.
                .ControlBox = False
                .Controls.Add(Label1)
                .Controls.Add(label2)
                .Controls.Add(MonthCalendar1)
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
                .MaximizeBox = False
                .MinimizeBox = False
                .Name = "CalendarPopup"
                .ShowIcon = False
                .ShowInTaskbar = False
                ' A manual start position lets the Location the picker assigns before ShowDialog
                ' take effect.
                .StartPosition = System.Windows.Forms.FormStartPosition.Manual
            End With

            Me.ResumeLayout(False)

        End Sub

        ''' <summary>
        ''' Disposes the three child controls when disposing is true, and always calls the base
        ''' Dispose afterwards.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    Label1.Dispose()
                    label2.Dispose()
                    MonthCalendar1.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

#End Region

#Region "Properties"
        ''' <summary>
        ''' Reads the calendar's selection start. Writing Nothing moves the calendar to today
        ''' instead of leaving it empty.
        ''' </summary>
        Public Property SelectedDate() As Nullable(Of Date)
            Get
                If IsDate(MonthCalendar1.SelectionStart) Then
                    Return MonthCalendar1.SelectionStart
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As Nullable(Of Date))
                If IsDate(Value) Then
                    MonthCalendar1.SetDate(Convert.ToDateTime(Value))
                Else
                    MonthCalendar1.SetDate(DateTime.Now)
                End If
            End Set
        End Property
#End Region

#Region "Events"
        Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
            ' Assigning Nothing through the picker's Value empties both its date box and its time
            ' list.
            MyPicker.Value = Nothing
            Me.Close()
        End Sub

        Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles label2.Click
            Me.Close()
        End Sub

        Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
            ' The picker's Value setter rewrites both the date box and the time list from the
            ' selected day before the popup closes.
            MyPicker.Value = e.Start
            Me.Close()
        End Sub

#End Region

    End Class
#End Region

End Class
