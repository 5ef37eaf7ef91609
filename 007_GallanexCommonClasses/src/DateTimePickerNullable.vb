''' <summary>
''' A composite control for editing an optional date plus a time of day. A masked text box holds the
''' date, a combo box holds the time, and a button opens a modal month-calendar popup. Value is the
''' hub: reading it parses the date and time text together into a Nullable(Of Date), and writing it
''' formats a date back into both boxes or clears them. The popup writes its result through that
''' same property. The popup is built on the first button press and kept in Cal for reuse, layout is
''' recomputed whenever the date box resizes, and TextChanged is raised only for changes in the date
''' box.
''' </summary>
Public Class DateTimePickerNullable
    ''' <summary>
    ''' Raised from MaskedTextBox1_TextChanged with the picker as sender, so edits made only in
    ''' cboTime do not raise it.
    ''' </summary>
    Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)


#Region " Class MonthCalendarPopup "

    ''' <summary>
    ''' A tool-window form holding a MonthCalendar and two link-style labels. It does not return a
    ''' result to its caller; instead it writes the chosen date, or Nothing, straight into the
    ''' owning picker's Value before closing.
    ''' </summary>
    Protected Class Calendar

        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The picker that opened this popup; Label1_Click and MonthCalendar1_DateSelected write
        ''' into its Value.
        ''' </summary>
        Dim MyPicker As DateTimePickerNullable


        ''' <summary>
        ''' Builds every child control in code. Layout is suspended while properties are set and
        ''' resumed without forcing an immediate layout pass.
        ''' </summary>
        Public Sub New(ByRef Picker As DateTimePickerNullable)

            MyPicker = Picker

            MonthCalendar1 = New System.Windows.Forms.MonthCalendar
            Label1 = New System.Windows.Forms.Label
            label2 = New System.Windows.Forms.Label
            Me.SuspendLayout()
            '
            'MonthCalendar1
            '
            Me.MonthCalendar1.Location = New System.Drawing.Point(0, 0)
            Me.MonthCalendar1.Margin = New System.Windows.Forms.Padding(0)
            ' Only one day can be selected, so e.Start in DateSelected is the whole selection.
            Me.MonthCalendar1.MaxSelectionCount = 1
            Me.MonthCalendar1.Name = "MonthCalendar1"
            Me.MonthCalendar1.ShowTodayCircle = False
            Me.MonthCalendar1.TabIndex = 0
            '
            'label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
            ' Label1 at x=2 and label2 at x=192 share the bottom strip at y=163 of the 227 by 180
            ' client area, below the calendar.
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
            Me.ClientSize = New System.Drawing.Size(227, 180)
            ' With no control box and a fixed tool-window border there are no title-bar buttons,
            ' so closing goes through the Close label, the Clear date label or a date pick.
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
            ' Manual placement lets Button1_MouseDown set Location next to btnCal before the popup
            ' is shown.
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.ResumeLayout(False)

        End Sub

#Region "Dispose"

        ''' <summary>
        ''' Disposes the three child controls explicitly; the Finally makes the base form's Dispose
        ''' run even if one of them throws.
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

#Region " Designer Provided Section "


        Private WithEvents Label1 As System.Windows.Forms.Label
        Private WithEvents label2 As System.Windows.Forms.Label
        Private WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar

#End Region

#Region " Code Added For Form Functionality "


        ''' <summary>
        ''' The getter returns the calendar's selected day. In the setter, a date moves the calendar
        ''' to that day, while Nothing selects today instead, so the calendar always has a day
        ''' selected when it opens.
        ''' </summary>
        Public Property SelectedDate() As Nullable(Of Date)
            Get
                If IsDate(MonthCalendar1.SelectionStart) Then
                    Return CType(MonthCalendar1.SelectionStart, Nullable(Of Date))
                Else : Return Nothing
                End If
            End Get
            Set(ByVal Newdate As Nullable(Of Date))
                If IsDate(Newdate) Then
                    MonthCalendar1.SetDate(Newdate)
                Else : MonthCalendar1.SetDate(Date.Now)
                End If

            End Set
        End Property

        ''' <summary>
        ''' The Clear date link sets the picker's Value to Nothing, which empties both the date box
        ''' and the time box, and then closes the popup.
        ''' </summary>
        Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click

            MyPicker.Value = Nothing
            Me.Close()

        End Sub

        ''' <summary>
        ''' The Close link dismisses the popup and leaves the picker unchanged.
        ''' </summary>
        Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles label2.Click

            Me.Close()

        End Sub

        ''' <summary>
        ''' A calendar day carries no time of day. Writing it to Value therefore also rewrites
        ''' cboTime with the short-time text for midnight, replacing any time chosen earlier.
        ''' </summary>
        Private Sub MonthCalendar1_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected

            MyPicker.Value = e.Start
            Me.Close()

        End Sub

#End Region

    End Class

#End Region

    ''' <summary>
    ''' Created on the first MouseDown of btnCal and reused for every later opening, so the popup
    ''' keeps its last state between uses.
    ''' </summary>
    Private Cal As DateTimePickerNullable.Calendar

    Private Const BorderThickness As Integer = 2

    Public Shadows Property Transparent() As Color
        Get

        End Get
        Set(ByVal value As Color)

        End Set
    End Property

    ''' <summary>
    ''' Reads from the date box but writes to both the date box and the button so they match;
    ''' cboTime keeps its own color.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return MaskedTextBox1.BackColor
        End Get
        Set(ByVal value As Color)
            MaskedTextBox1.BackColor = value
            btnCal.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Only the date box takes the foreground color.
    ''' </summary>
    Public Overrides Property ForeColor() As Color
        Get
            Return MaskedTextBox1.ForeColor
        End Get
        Set(ByVal value As Color)
            MaskedTextBox1.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the date box text parses as a date, so a half-filled mask counts as no date.
    ''' The property is hidden from the designer's property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property HasDate() As Boolean
        Get
            Return IsDate(MaskedTextBox1.Text)
        End Get
    End Property

    Public Overrides Property Text() As String
        Get
            ' The getter joins date and time. The setter splits them at the end of the date mask.
            Return MaskedTextBox1.Text & " " & cboTime.Text
        End Get
        Set(ByVal Newtext As String)
            ' Example: with a 10-character mask, a 17-character string gives its first 10
            ' characters to the date box and the remaining 7, trimmed of the separating space, to
            ' the time box. A string of 10 characters or fewer goes wholly to the date box and
            ' leaves the time unchanged.
            If Newtext IsNot Nothing AndAlso Newtext.Length > MaskedTextBox1.Mask.Length Then
                MaskedTextBox1.Text = Newtext.Substring(0, MaskedTextBox1.Mask.Length)
                cboTime.Text = Newtext.Substring(MaskedTextBox1.Mask.Length).Trim()
            Else
                MaskedTextBox1.Text = Newtext
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property Value() As Nullable(Of Date)
        Get
            If Me.HasDate Then
                ' The date text and the time text are parsed together. An empty time gives
                ' midnight, and so does time text that can't be parsed.
                Dim Result As Date
                If Date.TryParse(MaskedTextBox1.Text & " " & cboTime.Text, Result) Then Return Result
                ' HasDate has already confirmed that the date text alone parses, so this fallback
                ' returns that date at midnight.
                Return Convert.ToDateTime(MaskedTextBox1.Text)
            Else : Return Nothing
            End If
        End Get
        Set(ByVal Newdate As Nullable(Of Date))
            ' Nothing, or any value IsDate rejects, clears both boxes, and HasDate then reports
            ' False.
            If IsDate(Newdate) Then

                'Newdate is a valid date.
                'use current code-culture-specific date format:
                Dim format As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

                '...but ensure month and day are always represented by two digits
                If Not format.Contains("MM") Then format = format.Replace("M", "MM")
                ' Example: the pattern M/d/yyyy has no MM, so it becomes MM/d/yyyy, then has no
                ' dd, so it becomes MM/dd/yyyy. A pattern such as dd.MM.yyyy is left as it is.
                ' Fixed-width fields keep the text aligned with the positions of the date mask.
                If Not format.Contains("dd") Then format = format.Replace("d", "dd")

                MaskedTextBox1.Text = CType(Newdate, Date).ToString(format)

                ' Written in the culture's short-time form, such as 3:30 PM or 15:30, the same
                ' style as the cboTime items.
                cboTime.Text = CType(Newdate, Date).ToShortTimeString

            Else : MaskedTextBox1.Text = "" : cboTime.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lays out the child controls first and then fills the time list, choosing its style from the
    ''' current culture.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.SetUIElements()

        ' A short-time pattern ending in tt uses an AM/PM designator. The 12-hour list then holds
        ' 48 half-hour entries from 12:00 AM to 11:30 PM.
        If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
            Me.cboTime.Items.Add("12:00 AM")
            Me.cboTime.Items.Add("12:30 AM")
            Me.cboTime.Items.Add("1:00 AM")
            Me.cboTime.Items.Add("1:30 AM")
            Me.cboTime.Items.Add("2:00 AM")
            Me.cboTime.Items.Add("2:30 AM")
            Me.cboTime.Items.Add("3:00 AM")
            Me.cboTime.Items.Add("3:30 AM")
            Me.cboTime.Items.Add("4:00 AM")
            Me.cboTime.Items.Add("4:30 AM")
            Me.cboTime.Items.Add("5:00 AM")
            Me.cboTime.Items.Add("5:30 AM")
            Me.cboTime.Items.Add("6:00 AM")
            Me.cboTime.Items.Add("6:30 AM")
            Me.cboTime.Items.Add("7:00 AM")
            Me.cboTime.Items.Add("7:30 AM")
            Me.cboTime.Items.Add("8:00 AM")
            Me.cboTime.Items.Add("8:30 AM")
            Me.cboTime.Items.Add("9:00 AM")
            Me.cboTime.Items.Add("9:30 AM")
            Me.cboTime.Items.Add("10:00 AM")
            Me.cboTime.Items.Add("10:30 AM")
            Me.cboTime.Items.Add("11:00 AM")
            Me.cboTime.Items.Add("11:30 AM")
            Me.cboTime.Items.Add("12:00 PM")
            Me.cboTime.Items.Add("12:30 PM")
            Me.cboTime.Items.Add("1:00 PM")
            Me.cboTime.Items.Add("1:30 PM")
            Me.cboTime.Items.Add("2:00 PM")
            Me.cboTime.Items.Add("2:30 PM")
            Me.cboTime.Items.Add("3:00 PM")
            Me.cboTime.Items.Add("3:30 PM")
            Me.cboTime.Items.Add("4:00 PM")
            Me.cboTime.Items.Add("4:30 PM")
            Me.cboTime.Items.Add("5:00 PM")
            Me.cboTime.Items.Add("5:30 PM")
            Me.cboTime.Items.Add("6:00 PM")
            Me.cboTime.Items.Add("6:30 PM")
            Me.cboTime.Items.Add("7:00 PM")
            Me.cboTime.Items.Add("7:30 PM")
            Me.cboTime.Items.Add("8:00 PM")
            Me.cboTime.Items.Add("8:30 PM")
            Me.cboTime.Items.Add("9:00 PM")
            Me.cboTime.Items.Add("9:30 PM")
            Me.cboTime.Items.Add("10:00 PM")
            Me.cboTime.Items.Add("10:30 PM")
            Me.cboTime.Items.Add("11:00 PM")
            Me.cboTime.Items.Add("11:30 PM")

        Else
            ' Otherwise the list holds the same 48 half-hour slots in 24-hour form, from 00:00 to
            ' 23:30.
            Me.cboTime.Items.Add("00:00")
            Me.cboTime.Items.Add("00:30")
            Me.cboTime.Items.Add("01:00")
            Me.cboTime.Items.Add("01:30")
            Me.cboTime.Items.Add("02:00")
            Me.cboTime.Items.Add("02:30")
            Me.cboTime.Items.Add("03:00")
            Me.cboTime.Items.Add("03:30")
            Me.cboTime.Items.Add("04:00")
            Me.cboTime.Items.Add("04:30")
            Me.cboTime.Items.Add("05:00")
            Me.cboTime.Items.Add("05:30")
            Me.cboTime.Items.Add("06:00")
            Me.cboTime.Items.Add("06:30")
            Me.cboTime.Items.Add("07:00")
            Me.cboTime.Items.Add("07:30")
            Me.cboTime.Items.Add("08:00")
            Me.cboTime.Items.Add("08:30")
            Me.cboTime.Items.Add("09:00")
            Me.cboTime.Items.Add("09:30")
            Me.cboTime.Items.Add("10:00")
            Me.cboTime.Items.Add("10:30")
            Me.cboTime.Items.Add("11:00")
            Me.cboTime.Items.Add("11:30")
            Me.cboTime.Items.Add("12:00")
            Me.cboTime.Items.Add("12:30")
            Me.cboTime.Items.Add("13:00")
            Me.cboTime.Items.Add("13:30")
            Me.cboTime.Items.Add("14:00")
            Me.cboTime.Items.Add("14:30")
            Me.cboTime.Items.Add("15:00")
            Me.cboTime.Items.Add("15:30")
            Me.cboTime.Items.Add("16:00")
            Me.cboTime.Items.Add("16:30")
            Me.cboTime.Items.Add("17:00")
            Me.cboTime.Items.Add("17:30")
            Me.cboTime.Items.Add("18:00")
            Me.cboTime.Items.Add("18:30")
            Me.cboTime.Items.Add("19:00")
            Me.cboTime.Items.Add("19:30")
            Me.cboTime.Items.Add("20:00")
            Me.cboTime.Items.Add("20:30")
            Me.cboTime.Items.Add("21:00")
            Me.cboTime.Items.Add("21:30")
            Me.cboTime.Items.Add("22:00")
            Me.cboTime.Items.Add("22:30")
            Me.cboTime.Items.Add("23:00")
            Me.cboTime.Items.Add("23:30")
        End If

    End Sub

    ''' <summary>
    ''' Called from the constructor and on every resize of the date box. In time-only mode the time
    ''' combo covers the whole control. Otherwise the button sits inside the right edge of the date
    ''' box, with the 85-pixel time combo directly to its left.
    ''' </summary>
    Private Sub SetUIElements()

        ' The type test lets the subclass CalendarComboGallanex switch to time-only mode through
        ' its ShowOnlyTime flag; plain instances always take the date layout.
        If TypeOf Me Is Gallanex.Common.Classes.CustomControls.CalendarComboGallanex AndAlso CType(Me, Gallanex.Common.Classes.CustomControls.CalendarComboGallanex).ShowOnlyTime Then
            Me.cboTime.Visible = True
            Me.cboTime.Location = New Point(0, 0)
            Me.cboTime.Size = Me.Size
            Me.cboTime.BringToFront()

        Else
            ' The button is 4 pixels shorter than the date box and placed at top 2, so it sits 2
            ' pixels inside both edges.
            btnCal.Height = MaskedTextBox1.Height - 4
            btnCal.Left = MaskedTextBox1.Width - btnCal.Width - 2 + 0
            btnCal.Top = 2

            cboTime.Width = 85
            cboTime.Height = MaskedTextBox1.Height
            ' Example: with a 200-pixel date box and a 20-pixel button, the button's left is
            ' 200-20-2=178 and the combo's left is 178-85=93.
            cboTime.Left = MaskedTextBox1.Width - btnCal.Width - 2 + 0 - cboTime.Width
            cboTime.Top = 0

        End If
    End Sub

    ''' <summary>
    ''' Opens on MouseDown of btnCal. It reuses or creates the popup, preselects the current date,
    ''' places the popup under the button, then shows it modally.
    ''' </summary>
    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCal.MouseDown

        If Me.Cal Is Nothing Then Me.Cal = New Calendar(Me)

        ' Showing a form modally while it is already visible throws an InvalidOperationException,
        ' so a second press while the popup is open does nothing.
        If Me.Cal.Visible Then Return

        'Selected date on calendar
        If IsDate(Me.MaskedTextBox1.Text) Then
            ' IsDate has just accepted this text, so the string-to-date conversion succeeds.
            Me.Cal.SelectedDate = CType(Me.MaskedTextBox1.Text, Nullable(Of Date))
        Else
            Me.Cal.SelectedDate = Nothing
        End If

        'Location of Calendar, next to btnCal
        Me.Cal.Location = Me.btnCal.PointToScreen(New Point(0, 19))
        ' Only the bottom edge of the primary screen is checked. Example: on a 1080-pixel-high
        ' screen, a 220-pixel popup placed at Y=950 would end at 1170, so Y moves to 860 and the
        ' popup ends at the screen edge.
        If Me.Cal.Location.Y + Me.Cal.Height > Screen.PrimaryScreen.Bounds.Height Then
            Me.Cal.Location = New Point(Me.Cal.Location.X, Screen.PrimaryScreen.Bounds.Height - Me.Cal.Height)
        End If


        'Open Calendar, Return focus to masketTextbox
        Me.Cal.ShowDialog()
        ' ShowDialog blocks until the popup closes, so focus returns to the date box only after a
        ' date is picked or the popup is dismissed.
        Me.MaskedTextBox1.Focus()

    End Sub

#Region "Resizing"

    ''' <summary>
    ''' Any change in the control's height snaps back to the date box height; width stays free.
    ''' </summary>
    Private Sub EVDEVANDateTimePicker_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Height = MaskedTextBox1.Height

    End Sub

    ''' <summary>
    ''' A change in the date box width moves the button and the time combo so they stay at its right
    ''' edge.
    ''' </summary>
    Private Sub MaskedTextBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.Resize

        Call SetUIElements()

    End Sub

#End Region

    ''' <summary>
    ''' Forwards date-box edits to this control's own TextChanged.
    ''' </summary>
    Private Sub MaskedTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskedTextBox1.TextChanged

        RaiseEvent TextChanged(Me, System.EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Normalizes typed time text before it is parsed by Value. Examples: 9 becomes 9:00; 930p
    ''' becomes 930 PM and then 9:30 PM; 1230a becomes 12:30 AM; 12p becomes 12:00 PM.
    ''' </summary>
    Private Sub cboTime_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTime.Validating

        Try

            'Make sure there's at least hours , and ':'  typed in
            If cboTime.Text.Length = 1 Then cboTime.Text = cboTime.Text & ":00"

            'Make sure the A or P is uppercase.
            If cboTime.Text.ToUpper.IndexOf("AM") = -1 And cboTime.Text.ToUpper.IndexOf("A") <> -1 Then cboTime.Text = cboTime.Text.ToUpper.Replace("A", " AM")
            ' Any P without PM is replaced by " PM", and the whole text is uppercased in the
            ' process.
            If cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("P") <> -1 Then cboTime.Text = cboTime.Text.ToUpper.Replace("P", " PM")

            'Make sure the time contains AM or PM values.

            If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") AndAlso cboTime.Text.ToUpper.IndexOf("PM") = -1 And cboTime.Text.ToUpper.IndexOf("AM") = -1 Then
                ' For a 12-hour culture, a missing designator is taken from the current clock, so
                ' typing 3:00 in the afternoon gives 3:00 PM.
                If Now.TimeOfDay.Hours >= 12 Then
                    cboTime.Text = cboTime.Text & " PM"
                Else : cboTime.Text = cboTime.Text & " AM"
                End If
            End If

            'Now make sure that ':' exists. if not is 1230 am typed in, then change to 12:30 AM
            If cboTime.Text.ToUpper.IndexOf(":") = -1 Then
                ' These lengths include the designator and its space. Five characters, as in 12
                ' PM, mean hours only; six, as in 930 PM, mean a one-digit hour; seven, as in 1230
                ' AM, mean a two-digit hour.
                If cboTime.Text.Length = 5 Then
                    cboTime.Text = cboTime.Text.Substring(0, 2) & ":00" & cboTime.Text.Substring(2)
                ElseIf cboTime.Text.Length = 6 Then
                    cboTime.Text = cboTime.Text.Substring(0, 1) & ":" & cboTime.Text.Substring(1)
                ElseIf cboTime.Text.Length = 7 Then
                    cboTime.Text = cboTime.Text.Substring(0, 2) & ":" & cboTime.Text.Substring(2)
                End If

            End If

        Catch ex As Exception
            ' The handler takes plain EventArgs, so it never cancels validation. An exception
            ' leaves cboTime with whatever steps had already been applied.
            Exit Sub
        End Try

    End Sub

End Class
