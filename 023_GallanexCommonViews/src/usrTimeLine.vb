' Wraps a timeline control as a calendar view: it forwards the control's settings through
' pass-through members, redraws every item itself, and relays the control's double-click, drag and
' date events to shared events. The constructor applies fixed defaults and weekend highlighting
' and starts the view at today, after which the host calls LoadPreferences, SetScheduleMode,
' BindColors and SetGroupByWidth to adjust it. LoadPreferences also loads the project icon into
' ProjectImage, and SetGroupByWidth sets xGroupByWidth; timeLine1_DrawTimeLineArea reads both on
' every item paint. Exceptions are mostly caught and logged, so a failed step leaves the control
' in its previous state instead of stopping the view.
Imports Act.Framework.Activities
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Janus.Windows.TimeLine

Public Class usrTimeLine

    ''' <summary>
    ''' The double-click delegate carries the hit-tested TimeLineArea in place of an EventArgs, so
    ''' handlers learn what was under the mouse without asking the control.
    ''' </summary>
    Public Delegate Sub TimeLineHandlerDoubleClicked(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.TimeLineArea)
    Public Delegate Sub TimeLineHandlerDroppingItem(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.DroppingItemEventArgs)
    Public Delegate Sub TimeLineHandlerItemChanging(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemChangeCancelEventArgs)
    Public Delegate Sub TimeLineHandlerLastDateChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' These events are Shared, so one subscription receives the events of every instance; handlers
    ''' can use sender to tell the controls apart.
    ''' </summary>
    Public Shared Event TimeLineDoubleClicked As TimeLineHandlerDoubleClicked
    Public Shared Event TimeLineItemChanging As TimeLineHandlerItemChanging
    Public Shared Event TimeLineDroppingItem As TimeLineHandlerDroppingItem
    Public Shared Event TimeLineLastDateChanged As TimeLineHandlerLastDateChanged

    ''' <summary>
    ''' Host references are set once by the constructor; UsrViewCalendar is later used for the
    ''' group-by preferences, the settings tab and the project entity name.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend UsrViewCalendar As UsrViewCalendar
    ''' <summary>
    ''' Set by LoadPreferences; when it is Nothing, items whose Tag is not an Activity get no icon
    ''' and their navigation arrows get no vertical offset.
    ''' </summary>
    Private ProjectImage As Drawing.Image

    ''' <summary>
    ''' Horizontal space kept free at the left of each item so the text starts to the right of the
    ''' 16-pixel icon area.
    ''' </summary>
    Private xPictureSize As Integer = 22
    ' The subject rectangle is raised 18 px. Because the text is bottom-aligned, this lifts it
    ' above the comments line.
    Private xBotTextOffset As Integer = -18
    ''' <summary>
    ''' Recomputed on every item paint: RowHeight minus 22, so with the default RowHeight of 30 the
    ''' navigation arrows are drawn 8 px lower than the item icon.
    ''' </summary>
    Private ypictOffset As Integer = 0
    ''' <summary>
    ''' Added to the vertical position of the comments line; because the text is bottom-aligned, it
    ''' sits 2 px above the item's bottom edge.
    ''' </summary>
    Private xTopTextOffset As Integer = -2
    ''' <summary>
    ''' Pixel offsets from the item's left and top edges at which the icon and the previous arrow
    ''' are drawn.
    ''' </summary>
    Private xImagetOffset As Integer = 4
    Private yImagetOffset As Integer = 4
    ''' <summary>
    ''' Total width of the group row headers, set by SetGroupByWidth; it stays 0 until that method
    ''' is called, and then no clamping happens while drawing.
    ''' </summary>
    Private xGroupByWidth As Integer = 0
    ''' <summary>
    ''' Both flags are reset at the start of every item paint and record whether the item runs past
    ''' the left or right edge of the visible area.
    ''' </summary>
    Private lDrawPreviousIcon As Boolean
    Private lDrawNextIcon As Boolean

#Region "Shortcuts"
    ''' <summary>
    ''' Read-only pass-throughs to the inner control, so callers can read its settings; changes go
    ''' through the Set methods below or through TimeLineControl.
    ''' </summary>
    Friend ReadOnly Property FirstDate() As Date
        Get
            FirstDate = Me.timeLine1.FirstDate
        End Get
    End Property
    Friend ReadOnly Property LastDate() As Date
        Get
            LastDate = Me.timeLine1.LastDate
        End Get
    End Property
    Friend ReadOnly Property StartTimeMember() As String
        Get
            StartTimeMember = Me.timeLine1.StartTimeMember
        End Get
    End Property
    Friend ReadOnly Property EndTimeMember() As String
        Get
            EndTimeMember = Me.timeLine1.EndTimeMember
        End Get
    End Property

    Friend ReadOnly Property TextMember() As String
        Get
            TextMember = Me.timeLine1.TextMember
        End Get
    End Property

    Friend ReadOnly Property WorkWeek() As Janus.Windows.TimeLine.DayOfWeek
        Get
            WorkWeek = Me.timeLine1.WorkWeek
        End Get
    End Property

    Friend ReadOnly Property TimeFormat() As Janus.Windows.TimeLine.TimeFormat
        Get
            TimeFormat = Me.timeLine1.TimeFormat
        End Get
    End Property

    Friend ReadOnly Property TimescaleTiers() As Janus.Windows.TimeLine.TimescaleTiers
        Get
            TimescaleTiers = Me.timeLine1.TimescaleTiers
        End Get
    End Property
    Friend ReadOnly Property WorkStartTime() As TimeSpan
        Get
            WorkStartTime = Me.timeLine1.WorkStartTime
        End Get
    End Property
    Friend ReadOnly Property WorkEndTime() As TimeSpan
        Get
            WorkEndTime = Me.timeLine1.WorkEndTime
        End Get
    End Property
    Friend ReadOnly Property ImageList() As ImageList
        Get
            ImageList = Me.timeLine1.ImageList
        End Get
    End Property

    Friend ReadOnly Property WorkingHourSchema() As Janus.Windows.TimeLine.WorkingHoursSchema
        Get
            WorkingHourSchema = Me.timeLine1.WorkingHourSchema
        End Get
    End Property
    Friend ReadOnly Property Items() As Janus.Windows.TimeLine.TimeLineItemCollection
        Get
            Items = Me.timeLine1.Items
        End Get
    End Property
    ''' <summary>
    ''' RowHeight is also read while drawing, so changing it moves the icons and arrows drawn on the
    ''' next paint.
    ''' </summary>
    Friend Property RowHeight() As Integer
        Get
            RowHeight = Me.timeLine1.RowHeight
        End Get
        Set(ByVal value As Integer)
            Me.timeLine1.RowHeight = value
        End Set
    End Property
    Friend ReadOnly Property IntervalSize() As Integer
        Get
            IntervalSize = Me.timeLine1.IntervalSize
        End Get
    End Property
    Friend ReadOnly Property TopTier() As Janus.Windows.TimeLine.Timescale
        Get
            TopTier = Me.timeLine1.TopTier
        End Get
    End Property
    Friend ReadOnly Property MiddleTier() As Janus.Windows.TimeLine.Timescale
        Get
            MiddleTier = Me.timeLine1.MiddleTier
        End Get
    End Property
    Friend ReadOnly Property BottomTier() As Janus.Windows.TimeLine.Timescale
        Get
            BottomTier = Me.timeLine1.BottomTier
        End Get
    End Property
    Friend ReadOnly Property Fields() As Janus.Windows.TimeLine.TimeLineFieldCollection
        Get
            Fields = Me.timeLine1.Fields
        End Get
    End Property
    Friend ReadOnly Property FormatConditions() As Janus.Windows.TimeLine.TimeLineFormatConditionCollection
        Get
            FormatConditions = Me.timeLine1.FormatConditions
        End Get
    End Property

    ''' <summary>
    ''' Setting DataSource fills the control's Fields, which BindColors needs before it adds any
    ''' condition.
    ''' </summary>
    Friend Property DataSource() As Object
        Get
            DataSource = Me.timeLine1.DataSource
        End Get
        Set(ByVal value As Object)
            Me.timeLine1.DataSource = value
        End Set
    End Property

    'METHODS
    Friend Sub SuspendTimescaleValidation()
        ' Suspend and Resume must be called in pairs around changes to the tier intervals, as
        ' SetScheduleMode does.
        Me.timeLine1.SuspendTimescaleValidation()
    End Sub
    Friend Sub ResumeTimescaleValidation()
        Me.timeLine1.ResumeTimescaleValidation()
    End Sub
    Friend Sub Refetch()
        Me.timeLine1.Refetch()
    End Sub
    Friend Function GetDateTimeAt() As Date
        GetDateTimeAt = Me.timeLine1.GetDateTimeAt
    End Function
    Friend Function HitTest() As Janus.Windows.TimeLine.TimeLineArea
        HitTest = Me.timeLine1.HitTest
    End Function
    Friend Function GetItemAt() As Janus.Windows.TimeLine.TimeLineItem
        GetItemAt = Me.timeLine1.GetItemAt
    End Function
#End Region

    ''' <summary>
    ''' Only scrolls when the date falls outside the visible range: with 1st–14th visible, the 10th
    ''' changes nothing, while the 20th becomes FirstDate and is then made visible.
    ''' </summary>
    Friend Sub SetFirstDate(ByVal value As Date)
        If value >= Me.FirstDate And value <= Me.LastDate Then Exit Sub
        Me.timeLine1.FirstDate = value
        Me.timeLine1.EnsureVisible(value)
    End Sub

    Friend Sub SetIntervalSize(ByVal value As Integer)
        Me.timeLine1.IntervalSize = value
    End Sub
    Friend Sub SetStartTimeMember(ByVal value As String)
        Me.timeLine1.StartTimeMember = value
    End Sub
    Friend Sub SetEndTimeMember(ByVal value As String)
        Me.timeLine1.EndTimeMember = value
    End Sub
    Friend Sub SetTextMember(ByVal value As String)
        Me.timeLine1.TextMember = value
    End Sub
    Friend Sub SetImageList(ByVal imglst As System.Windows.Forms.ImageList)
        Me.timeLine1.ImageList = imglst
    End Sub
    ''' <summary>
    ''' Groups are matched by Key, so adding a group whose key already exists does nothing and
    ''' callers can add the same group repeatedly.
    ''' </summary>
    Friend Sub AddGroup(ByVal Group As Janus.Windows.TimeLine.TimeLineGroup)
        If Me.timeLine1.Groups.IndexOf(Group.Key) <> -1 Then Exit Sub
        Me.timeLine1.Groups.Add(Group)
    End Sub
    Friend Sub ClearGroups()
        Me.timeLine1.Groups.Clear()
    End Sub

    ''' <summary>
    ''' Exposes the inner control directly, for callers such as the group-by dialog that need
    ''' members without a shortcut.
    ''' </summary>
    Public ReadOnly Property TimeLineControl() As Janus.Windows.TimeLine.TimeLine
        Get
            Return timeLine1
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because it creates timeLine1, which every following line
    ''' uses.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal UsrViewCalendar As UsrViewCalendar)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewCalendar = UsrViewCalendar

        ' SetTimeLineDefault runs before AddWeekendHighlights, so the control ends up with two
        ' weekend hour ranges; the later BorderStyle line overrides the FixedSingle border that
        ' the defaults set.
        SetTimeLineDefault()
        Try
            'set weekends
            AddWeekendHighlights()
            'set the first date as today
            Me.timeLine1.FirstDate = Date.Today
        Catch ex As Exception
            ' A failure here is only logged, so construction goes on and the owner-drawn setup
            ' below still runs.
            LogError.Write(ex, "new:usrTimeLine")
        End Try
        Me.timeLine1.BorderStyle = Janus.Windows.TimeLine.BorderStyle.None
        ' Only the items region is owner-drawn; the handler below checks the same flag and leaves
        ' every other area to the control.
        Me.timeLine1.OwnerDrawnArea = Janus.Windows.TimeLine.OwnerDrawnArea.ItemsRegion
        AddHandler Me.timeLine1.DrawTimeLineArea, AddressOf Me.timeLine1_DrawTimeLineArea
    End Sub

    'Handles the Next button
    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        ' Moves the view one week forward whatever the schedule mode; if setting the date throws,
        ' the view keeps its previous first date.
        Try
            Me.timeLine1.FirstDate = Me.timeLine1.FirstDate.AddDays(7)
        Catch ex As Exception

        End Try
    End Sub
    'Handles the Previous button
    Private Sub uiBtnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPrevious.Click
        ' Moves the view back by seven days; like Next, a failure keeps the current first date.
        Try
            Me.timeLine1.FirstDate = Me.timeLine1.FirstDate.AddDays(-7)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Paints each item as a rounded grey box holding two bottom-aligned text lines, subject above
    ''' comments, with the activity-type or project icon at the left and arrows where the item runs
    ''' past either visible edge.
    ''' </summary>
    Private Sub timeLine1_DrawTimeLineArea(ByVal sender As Object, ByVal e As DrawTimeLineAreaEventArgs)
        If e.OwnerDrawnArea = Janus.Windows.TimeLine.OwnerDrawnArea.ItemsRegion Then
            lDrawNextIcon = False
            lDrawPreviousIcon = False
            ' Activity items always reserve the icon row offset; other items reserve it only when
            ' a project image was loaded.
            If TypeOf e.Item.Tag Is Act.Framework.Activities.Activity Then
                ypictOffset = Me.timeLine1.RowHeight - 22
            Else
                If Not ProjectImage Is Nothing Then
                    ypictOffset = Me.timeLine1.RowHeight - 22
                Else
                    ypictOffset = 0
                End If
            End If
            ' The control paints the background first, and the border, text and icons are drawn
            ' over it.
            e.PaintBackground()
            ' Width and height are reduced by 1 so the one-pixel outline's right and bottom edges
            ' stay inside the item bounds.
            DrawRoundRect(e.Graphics, Pens.Gray, e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1, 4)
            Dim format As StringFormat
            format = New StringFormat
            ' Far line alignment puts the text at the bottom of its rectangle, which is why the
            ' two text rectangles are placed through negative vertical offsets.
            format.LineAlignment = StringAlignment.Far
            format.Alignment = StringAlignment.Near
            format.Trimming = StringTrimming.EllipsisCharacter
            ' Each line is kept on one row; text longer than the rectangle is cut with an
            ' ellipsis.
            format.FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.NoClip
            Dim x As Integer
            x = e.Bounds.X
            ' An item starting under the group row headers is clamped to their right edge: with
            ' Bounds.X 50 and xGroupByWidth 200, drawing starts at 200 and the previous arrow is
            ' shown.
            If x < Me.xGroupByWidth Then
                x = Me.xGroupByWidth
                lDrawPreviousIcon = True
            End If

            ' An item whose right edge lies past the control's width gets a next arrow, drawn 16
            ' px from the control's right edge.
            If Me.timeLine1.Width < e.Bounds.Width + e.Bounds.X Then lDrawNextIcon = True

            'Draw Text and Background


            Dim drawRect As Rectangle = New Rectangle(x + xPictureSize, e.Bounds.Y + xBotTextOffset, e.Bounds.Width, e.Bounds.Height)
            ' The subject is drawn 18 px higher than the comments line, so the two bottom-aligned
            ' lines stack instead of overlapping.
            e.Graphics.DrawString(e.Item.Text, Me.timeLine1.Font, e.ForeBrush, drawRect, format)

            Dim drawRectStringFormat As Rectangle = New Rectangle(x + xPictureSize, e.Bounds.Y + xTopTextOffset, e.Bounds.Width, e.Bounds.Height)
            e.Graphics.DrawString(e.Item.Comments, Me.timeLine1.Font, e.ForeBrush, drawRectStringFormat, format)
            ' The StringFormat is disposed only after both DrawString calls, because both use it.
            format.Dispose()

            If TypeOf e.Item.Tag Is Act.Framework.Activities.Activity Then
                ' Activities show their type's image; an activity type without an image gets no
                ' icon, and its text still starts at the same indent.
                If Not CType(e.Item.Tag, Activity).Type.Image Is Nothing Then e.Graphics.DrawImage(CType(e.Item.Tag, Activity).Type.Image, New Point(x + xImagetOffset, e.Bounds.Y + yImagetOffset))
            Else
                If Not Me.ProjectImage Is Nothing Then e.Graphics.DrawImage(Me.ProjectImage, New Point(x + xImagetOffset, e.Bounds.Y + yImagetOffset))
            End If


            ' Arrows are placed RowHeight minus 22 below the icon position, so with RowHeight 30
            ' they sit 8 px lower than the item icon.
            If lDrawPreviousIcon Then e.Graphics.DrawImage(ImgPanels.Images("resultset_previous.png"), New Point(x + xImagetOffset, e.Bounds.Y + ypictOffset + yImagetOffset))
            If lDrawNextIcon Then e.Graphics.DrawImage(ImgPanels.Images("resultset_next.png"), New Point(Me.timeLine1.Width - 16, e.Bounds.Y + ypictOffset + yImagetOffset))
            ' Marks the area as painted so the control does not draw its own item rendering over
            ' this one.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Traces the outline clockwise from the top edge: each straight side is shortened by radius at
    ''' both ends, and a quarter arc fills each corner; the arc's bounding square is radius wide, so
    ''' with radius 4 the top edge runs from x+4 to x+width-4; it always returns True.
    ''' </summary>
    Private Function DrawRoundRect(ByVal g As Graphics, ByVal p As Pen, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal radius As Integer) As Boolean
        Dim gp As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath
        gp.AddLine(x + radius, y, x + width - radius, y)
        gp.AddArc(x + width - radius, y, radius, radius, 270, 90)
        gp.AddLine(x + width, y + radius, x + width, y + height - radius)
        gp.AddArc(x + width - radius, y + height - radius, radius, radius, 0, 90)
        gp.AddLine(x + width - radius, y + height, x + radius, y + height)
        gp.AddArc(x, y + height - radius, radius, radius, 90, 90)
        gp.AddLine(x, y + height - radius, x, y + radius)
        gp.AddArc(x, y, radius, radius, 180, 90)
        gp.CloseFigure()
        g.DrawPath(p, gp)
        ' The path is disposed after drawing; only the caller owns the Graphics and the Pen.
        gp.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Hit-tests the current mouse position and passes the area found as the event argument, so
    ''' handlers can tell an item from empty space.
    ''' </summary>
    Private Sub TimeLine1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timeLine1.DoubleClick
        Dim ta As TimeLineArea

        Try
            ta = Me.timeLine1.HitTest()

            ' An exception thrown by a subscriber is caught and logged here, so it does not reach
            ' the control's event dispatch.
            RaiseEvent TimeLineDoubleClicked(sender, ta)
        Catch ex As Exception
            'proceed
            LogError.Write(ex, "RaiseEvent:TimeLineDoubleClicked")
        End Try
    End Sub
    ''' <summary>
    ''' The cancelable arguments are passed through unchanged, so a subscriber that cancels the
    ''' change stops the edit in the control itself.
    ''' </summary>
    Private Sub TimeLine1_ItemChanging(ByVal sender As Object, ByVal e As ItemChangeCancelEventArgs) Handles timeLine1.ItemChanging
        Try
            RaiseEvent TimeLineItemChanging(sender, e)
        Catch ex As Exception
            'proceed
            LogError.Write(ex, "RaiseEvent:TimeLineItemChanging")
        End Try
    End Sub
    ''' <summary>
    ''' A drop is relayed with its original arguments, so subscribers act on the same drop data the
    ''' control reported.
    ''' </summary>
    Private Sub TimeLine1_DroppingItem(ByVal sender As Object, ByVal e As DroppingItemEventArgs) Handles timeLine1.DroppingItem
        Try
            RaiseEvent TimeLineDroppingItem(sender, e)
        Catch ex As Exception
            'proceed
            LogError.Write(ex, "RaiseEvent:TimeLineDroppingItem")
        End Try
    End Sub
    ''' <summary>
    ''' Relayed whenever the visible range's last date changes, including after the Next and
    ''' Previous buttons move the view.
    ''' </summary>
    Private Sub TimeLine1_LastDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles timeLine1.LastDateChanged
        Try
            RaiseEvent TimeLineLastDateChanged(sender, e)
        Catch ex As Exception
            'proceed
            LogError.Write(ex, "RaiseEvent:TimeLineLastDateChanged")
        End Try
    End Sub

#Region "User Setup"
    Private Sub uiBtnGroupBy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnGroupBy.Click
        Dim uf As TimeLine_GroupByForm
        Dim res As DialogResult

        uf = New TimeLine_GroupByForm
        ' The dialog receives the live control and the calendar preferences, so it can change
        ' grouping directly; the form is disposed right after it closes.
        res = uf.ShowDialog(Me.HostFramework, Me.timeLine1, Me.UsrViewCalendar.PreferencesCVP)
        uf.Dispose()

        ' Any result except None repaints the view, so new groups appear at once.
        If res <> DialogResult.None Then Me.Refresh()
    End Sub

    Private Sub uiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSettings.Click
        ' Opens the calendar's about and settings window on the tab named "TabTimeLines".
        Me.UsrViewCalendar.OpenAbout("TabTimeLines")
    End Sub
#End Region

    ''' <summary>
    ''' Set all timeline defaults
    ''' </summary>
    Private Sub SetTimeLineDefault()

        Try
            Me.timeLine1.AcceptsTab = True
            ' Items and groups can be dragged, and upward drags are allowed as well, while
            ' in-place editing and multi-selection stay off.
            Me.timeLine1.AllowItemDrag = Janus.Windows.TimeLine.AllowItemDrag.Groups Or Janus.Windows.TimeLine.AllowItemDrag.Items Or Janus.Windows.TimeLine.AllowItemDrag.Upwards
            Me.timeLine1.AllowEdit = False
            Me.timeLine1.BorderStyle = Janus.Windows.TimeLine.BorderStyle.FixedSingle
            Me.timeLine1.MultiSelect = False
            Me.timeLine1.GridLines = Janus.Windows.TimeLine.GridLines.Vertical
            Me.timeLine1.GridLineStyle = Janus.Windows.TimeLine.GridLineStyle.Dot
            Me.timeLine1.Name = "Impact TimeLine"
            ' This row height of 30 is the starting value; LoadPreferences replaces it when the
            ' preferences hold a TimeLine.RowHeight value.
            Me.timeLine1.RowHeight = 30
            Me.timeLine1.ItemsBarFormatStyle.BackColor = Color.Blue
            Me.timeLine1.ItemsFormatStyle.BackColor = Color.White
            Me.timeLine1.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.StretchToFit
            Me.timeLine1.ItemsLineStyle = Janus.Windows.TimeLine.ItemsLineStyle.MultiRow
            Me.timeLine1.ShowLastGroupAsRowHeader = True
            ' Adds a light weekend hour range; AddWeekendHighlights later adds a second, grey
            ' weekend range, covering 8:00 to 10:00, to the same schema.
            Dim hr As New Janus.Windows.TimeLine.TimeLineHourRange
            hr.DayOfWeek = Janus.Windows.TimeLine.DayOfWeek.Saturday Or Janus.Windows.TimeLine.DayOfWeek.Sunday
            hr.FormatStyle.BackColor = SystemColors.ControlLight
            Me.timeLine1.WorkingHourSchema.WorkingHoursRange.Add(hr)
            ' Theming is turned off, so the colors set through the format styles here are the ones
            ' shown.
            Me.timeLine1.ThemedAreas = Janus.Windows.TimeLine.ThemedArea.None

        Catch ex As Exception
            LogError.Write(ex, "SetTimeLineDefault")
        End Try
    End Sub
    ''' <summary>
    ''' Used when user changes to this mode
    ''' </summary>
    Public Sub SetScheduleMode(ByVal ScheduleMode As UsrViewCalendar.ScheduleMode)
        Try
            ' Validation is suspended so the three tiers can be changed one by one without
            ' intermediate combinations being rejected.
            Me.timeLine1.SuspendTimescaleValidation()
            'Set the timescales and intervals accordingly
            Me.timeLine1.TimescaleTiers = TimescaleTiers.Two
            Dim boolErr As Boolean = True
            Select Case ScheduleMode
                Case Views.UsrViewCalendar.ScheduleMode.DayView
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Week
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Day
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Hour
                Case Views.UsrViewCalendar.ScheduleMode.WorkWeek, Views.UsrViewCalendar.ScheduleMode.WeekView
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Month
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Week
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Day
                Case Views.UsrViewCalendar.ScheduleMode.MonthView
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Year
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Month
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Day

            End Select

            Try
                ' Resuming validates the whole setup at once; if it rejects the tiers, the user
                ' sees the message below and the outer handler does not log it.
                Me.timeLine1.ResumeTimescaleValidation()

            Catch
                'If timescale validation throws an error, alert user
                MessageBox.Show(Me, "TIMELINE: An upper tier has less time per tick than one of the tiers below it." & vbCrLf & "Try the following:" & vbCrLf & "-Change the value in the tier's interval box." & vbCrLf & "-Change the number of units you want displayed in the tier's count box.", "TimeLine Sample", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        Catch ex As Exception
            LogError.Write(ex, "SetScheduleMode")
        End Try
    End Sub

    ''' <summary>
    ''' Row headers are laid out side by side, one per group: with 2 groups and a RowHeaderWidth of
    ''' 100, drawing is clamped to start at 200 px.
    ''' </summary>
    Public Sub SetGroupByWidth()
        Try
            If Me.TimeLineControl.Groups.Count = 0 Then
                Me.xGroupByWidth = 0
            Else
                Me.xGroupByWidth = Me.TimeLineControl.Groups.Count * Me.timeLine1.RowHeaderWidth
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetGroupByWidth")
        End Try
    End Sub
    ''' <summary>
    ''' USER CUSTOMIZABLE SETTINGS:
    ''' </summary>
    ''' <param name="PreferencesCVP">The calendar preferences to apply.</param>
    Public Sub LoadPreferences(ByVal PreferencesCVP As Classes.Preferences_Calendar)
        Dim value As String
        Try

            'WorkWeek
            Dim tmpWorkWeek As Janus.Windows.TimeLine.DayOfWeek
            ' Each day flag is added only when its preference is exactly "TRUE"; if none is set,
            ' the work week falls back to Monday through Friday.
            tmpWorkWeek = 0
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE" Then tmpWorkWeek = tmpWorkWeek Or Janus.Windows.TimeLine.DayOfWeek.Monday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE" Then tmpWorkWeek = tmpWorkWeek Or Janus.Windows.TimeLine.DayOfWeek.Tuesday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE" Then tmpWorkWeek = tmpWorkWeek Or Janus.Windows.TimeLine.DayOfWeek.Wednesday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE" Then tmpWorkWeek = tmpWorkWeek Or Janus.Windows.TimeLine.DayOfWeek.Thursday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE" Then tmpWorkWeek = tmpWorkWeek Or Janus.Windows.TimeLine.DayOfWeek.Friday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE" Then tmpWorkWeek = tmpWorkWeek Or Janus.Windows.TimeLine.DayOfWeek.Saturday
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE" Then tmpWorkWeek = tmpWorkWeek Or Janus.Windows.TimeLine.DayOfWeek.Sunday
            If tmpWorkWeek = 0 Then
                'force to business days
                tmpWorkWeek = (Janus.Windows.TimeLine.DayOfWeek.Monday Or _
                 Janus.Windows.TimeLine.DayOfWeek.Tuesday Or _
                 Janus.Windows.TimeLine.DayOfWeek.Wednesday Or _
                  Janus.Windows.TimeLine.DayOfWeek.Thursday Or _
                 Janus.Windows.TimeLine.DayOfWeek.Friday)
            End If
            Me.timeLine1.WorkWeek = tmpWorkWeek
            'work start and end time
            Dim xtime As String = String.Empty
            ' Preference values are whole minutes after midnight: an empty start value gives 480
            ' minutes (8:00) and an empty end value gives 1020 minutes (17:00).
            xtime = PreferencesCVP.GetValue("Schedule.WorkStartTime")
            If xtime <> String.Empty Then
                ' A non-empty value that cannot be converted to a number throws here; the
                ' exception skips every later setting and is rethrown to the caller.
                Me.timeLine1.WorkStartTime = New TimeSpan(0, xtime, 0)
            Else
                Me.timeLine1.WorkStartTime = New TimeSpan(0, 480, 0)
            End If
            xtime = PreferencesCVP.GetValue("Schedule.WorkEndTime")
            If xtime <> String.Empty Then
                Me.timeLine1.WorkEndTime = New TimeSpan(0, xtime, 0)
            Else
                Me.timeLine1.WorkEndTime = New TimeSpan(0, 1020, 0)
            End If
            'change format
            If PreferencesCVP.GetValue("Schedule.TimeFormat") = "TwentyFourHours" Then Me.timeLine1.TimeFormat = TimeFormat.TwentyFourHours Else Me.timeLine1.TimeFormat = TimeFormat.TwelveHours
            'change height
            If PreferencesCVP.GetValue("TimeLine.RowHeight") <> String.Empty Then Me.timeLine1.RowHeight = PreferencesCVP.GetValue("TimeLine.RowHeight")
            value = PreferencesCVP.GetValue("Timeline.TimescaleTiers")
            ' An unknown or empty tier value shows one tier; each tier interval below likewise
            ' falls back to Day.
            Select Case value
                Case "OneTier"
                    Me.timeLine1.TimescaleTiers = TimescaleTiers.One
                Case "TwoTiers"
                    Me.timeLine1.TimescaleTiers = TimescaleTiers.Two
                Case "ThreeTiers"
                    Me.timeLine1.TimescaleTiers = TimescaleTiers.Three
                Case Else
                    Me.timeLine1.TimescaleTiers = TimescaleTiers.One
            End Select
            Select Case PreferencesCVP.GetValue("Timeline.TopTier.Interval")
                Case "Day"
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Day
                Case "Hour"
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Hour
                Case "Minute"
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Minute
                Case "Month"
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Month
                Case "Second"
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Second
                Case "Week"
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Week
                Case "Year"
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Year
                Case Else
                    Me.timeLine1.TopTier.Interval = TimeLineInterval.Day

            End Select
            ' Count is converted from the preference string, so an empty or non-numeric value
            ' throws and ends the method before the project image is loaded.
            Me.timeLine1.TopTier.Count = PreferencesCVP.GetValue("Timeline.TopTier.Count")
            Me.timeLine1.TopTier.CustomFormat = PreferencesCVP.GetValue("Timeline.TopTier.CustomFormat")
            Select Case PreferencesCVP.GetValue("Timeline.MiddleTier.Interval")
                Case "Day"
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Day
                Case "Hour"
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Hour
                Case "Minute"
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Minute
                Case "Month"
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Month
                Case "Second"
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Second
                Case "Week"
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Week
                Case "Year"
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Year
                Case Else
                    Me.timeLine1.MiddleTier.Interval = TimeLineInterval.Day
            End Select
            Me.timeLine1.MiddleTier.Count = PreferencesCVP.GetValue("Timeline.MiddleTier.Count")
            Me.timeLine1.MiddleTier.CustomFormat = PreferencesCVP.GetValue("Timeline.MiddleTier.CustomFormat")
            Select Case PreferencesCVP.GetValue("Timeline.BottomTier.Interval")
                Case "Day"
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Day
                Case "Hour"
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Hour
                Case "Minute"
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Minute
                Case "Month"
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Month
                Case "Second"
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Second
                Case "Week"
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Week
                Case "Year"
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Year
                Case Else
                    Me.timeLine1.BottomTier.Interval = TimeLineInterval.Day
            End Select
            Me.timeLine1.BottomTier.Count = PreferencesCVP.GetValue("Timeline.BottomTier.Count")
            Me.timeLine1.BottomTier.CustomFormat = PreferencesCVP.GetValue("Timeline.BottomTier.CustomFormat")


            ' Image loading has its own empty handler, so a failure here keeps the earlier
            ' ProjectImage and does not fail the whole preference load.
            Try
                If PreferencesCVP.GetValue("Schedule.HideIconAndText") <> "TRUE" Then
                    Dim srcImage As Bitmap = Nothing
                    ' The embedded bitmap is the default icon; it is replaced only when a file
                    ' named after the project entity exists in the workgroup's supplemental
                    ' folder.
                    srcImage = Images.GetEmbeddedBitmapTransparent("tb12_Custom_32x32.png")
                    Dim fullpath As String
                    fullpath = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.UsrViewCalendar.EntityNameProject & ".jpg"
                    If System.IO.File.Exists(fullpath) Then
                        ' Opening with ReadWrite sharing lets the file be read even while another
                        ' process has it open for writing.
                        Using result As New System.IO.FileStream(fullpath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                            Using loaded As Drawing.Image = Drawing.Image.FromStream(result)
                                ' The loaded image is copied into a new Bitmap, because an image
                                ' read from a stream needs that stream to stay open, and both are
                                ' closed when the Using blocks end.
                                srcImage = New Bitmap(loaded)
                            End Using
                        End Using
                    End If
                    ' Whichever source image remains is passed to CreateThumbNail with 16, and the
                    ' result becomes the icon drawn on items that are not activities.
                    ProjectImage = Images.CreateThumbNail(srcImage, 16)
                Else
                    ' With no project image, DrawTimeLineArea draws no icon on project cards.
                    ProjectImage = Nothing
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Function to color each register according to the rules provided by the user
    ''' </summary>
    Public Sub BindColors(ByVal aryColorRules As ArrayList)
        ' Turns each enabled color rule into a format condition with a matching filter condition,
        ' so items whose field meets the rule take the rule's colors and font styles.
        Dim gexfcI As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
        Dim tlfc As Janus.Windows.TimeLine.TimeLineFormatCondition
        Dim tlfc2 As Janus.Windows.TimeLine.TimeLineFilterCondition

        Try
            ' With no fields bound, no rule could find its column, so the method returns without
            ' adding anything.
            If Me.timeLine1.Fields.Count = 0 Then Exit Sub

            ' Each element is cast to the rule type when the loop takes it; a failed cast lands in
            ' the outer handler and the remaining rules are skipped.
            For Each gexfcI In aryColorRules
                Try

                    ' Disabled rules, and rules without a Column, add no condition; an exception
                    ' in one rule is caught so the loop goes on to the next rule.
                    If gexfcI.Enabled Then
                        ' format condition for apply format style
                        tlfc = New Janus.Windows.TimeLine.TimeLineFormatCondition
                        ' When the rule's operator is None, opI keeps the default value of its
                        ' enum type.
                        Dim opI As Janus.Windows.Schedule.ConditionOperator = Nothing
                        If gexfcI.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.None Then
                            opI = gexfcI.ConditionOperator
                            opI = gexfcI.ConditionOperator
                        End If
                        If Not gexfcI.Column Is Nothing Then
                            ' The field is found through the rule column's DataMember, so the grid
                            ' column and the timeline field must share a data member name.
                            tlfc = New Janus.Windows.TimeLine.TimeLineFormatCondition(Me.timeLine1.Fields(gexfcI.Column.DataMember.ToString), opI, gexfcI.Value1)
                            tlfc2 = New Janus.Windows.TimeLine.TimeLineFilterCondition(Me.timeLine1.Fields(gexfcI.Column.DataMember.ToString), opI, gexfcI.Value1)
                            tlfc.FormatStyle = New Janus.Windows.TimeLine.TimeLineFormatStyle
                            tlfc.FormatStyle.ForeColor = gexfcI.FormatStyle.ForeColor
                            tlfc.FormatStyle.BackColor = gexfcI.FormatStyle.BackColor
                            tlfc.FormatStyle.FontBold = gexfcI.FormatStyle.FontBold
                            tlfc.FormatStyle.FontItalic = gexfcI.FormatStyle.FontItalic
                            tlfc.FormatStyle.FontStrikeout = gexfcI.FormatStyle.FontStrikeout
                            tlfc.FormatStyle.FontUnderline = gexfcI.FormatStyle.FontUnderline
                            tlfc.FilterCondition = tlfc2

                            Dim b As Boolean = True

                            tlfc.FormatStyle.BackgroundGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.VerticalUp

                            ' The gradient ends in the same color as the back color, so the
                            ' vertical gradient draws as one flat color.
                            tlfc.FormatStyle.BackColorGradient = tlfc.FormatStyle.BackColor
                            ' Nothing is cleared before adding, so each call appends its
                            ' conditions to those already on the control.
                            Me.timeLine1.FormatConditions.Add(tlfc)
                        End If
                    End If

                Catch ex As Exception

                End Try
            Next gexfcI
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AddWeekendHighlights()
        ' Marks 8:00 to 10:00 on Saturdays and Sundays in grey; it runs inside the constructor's
        ' Try, so a failure is logged and today is not set as the first date.
        Dim hours As New Janus.Windows.TimeLine.TimeLineHourRange
        hours.EndTime = New TimeSpan(10, 0, 0)
        hours.StartTime = New TimeSpan(8, 0, 0)
        hours.DayOfWeek = Janus.Windows.TimeLine.DayOfWeek.Saturday Or Janus.Windows.TimeLine.DayOfWeek.Sunday
        hours.FormatStyle.BackColor = Color.Gray
        Me.timeLine1.WorkingHourSchema.WorkingHoursRange.Add(hours)
    End Sub

    Private Sub btnToggleTimeline_Click(sender As Object, e As System.EventArgs) Handles btnToggleTimeline.Click

    End Sub
End Class
