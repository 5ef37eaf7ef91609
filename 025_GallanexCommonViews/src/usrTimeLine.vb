' Wraps a timeline control in a user control that shows calendar items as bars on a date scale,
' with buttons to page a week at a time, open a grouping dialog and open settings. The owner
' builds it with the host application, framework and calendar view, then configures it through the
' pass-through properties and setters, LoadPreferences, SetScheduleMode and BindColors. Bars are
' owner-drawn in timeLine1_DrawTimeLineArea, which reads state that other methods leave in fields:
' ProjectImage from LoadPreferences and xGroupByWidth from SetGroupByWidth. Those methods must
' therefore run before the next repaint for their values to show. The control's double-click,
' item-changing, dropping and last-date events are re-raised as Shared events, so each subscriber
' hears them from every instance of this control.
Imports Act.Framework.Activities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx.GridExFunctions

Public Class usrTimeLine
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend UsrViewCalendar As UsrViewCalendar
    ''' <summary>
    ''' Icon drawn on bars whose Tag is not an Activity; set or cleared only by LoadPreferences, and
    ''' Nothing until it runs.
    ''' </summary>
    Dim ProjectImage As Image
    Dim xPictureSize As Integer = 22 'standard picture size
    Dim xBotTextOffset As Integer = -18  'offset for bottom text: the subject is raised above the comments line
    ''' <summary>
    ''' Vertical offset of the scroll arrows within a row, recomputed for every bar at draw time
    ''' from RowHeight.
    ''' </summary>
    Dim ypictOffset As Integer = 0
    Dim xTopTextOffset As Integer = -2 'offset for top text
    Dim xImagetOffset As Integer = 4  'offset for picture from left
    Dim yImagetOffset As Integer = 4  'offset for picture from top
    ''' <summary>
    ''' Left edge, in pixels, that bar text and icons are kept right of, so they stay clear of the
    ''' group row headers; kept current only by SetGroupByWidth.
    ''' </summary>
    Dim xGroupByWidth As Integer = 0
    ''' <summary>
    ''' Per-bar flags that the draw handler sets to show the previous/next arrows; they are reset at
    ''' the start of each bar because the same fields serve every bar.
    ''' </summary>
    Dim lDrawPreviousIcon As Boolean
    Dim lDrawNextIcon As Boolean

    ''' <summary>
    ''' Delegate signatures for the Shared events below; the sender passed through is the inner
    ''' timeline control, not this user control.
    ''' </summary>
    Public Delegate Sub TimeLineHandlerDoubleClicked(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.TimeLineArea)
    Public Delegate Sub TimeLineHandlerDroppingItem(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.DroppingItemEventArgs)
    Public Delegate Sub TimeLineHandlerItemChanging(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemChangeCancelEventArgs)
    Public Delegate Sub TimeLineHandlerLastDateChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Shared events are raised by every instance, so a subscriber that serves several timelines
    ''' must tell them apart by sender.
    ''' </summary>
    Public Shared Event TimeLineDoubleClicked As TimeLineHandlerDoubleClicked
    Public Shared Event TimeLineItemChanging As TimeLineHandlerItemChanging
    Public Shared Event TimeLineDroppingItem As TimeLineHandlerDroppingItem
    Public Shared Event TimeLineLastDateChanged As TimeLineHandlerLastDateChanged

    ''' <summary>
    ''' The read-only properties below pass straight through to timeLine1; changes go through the
    ''' Set... methods or the read/write RowHeight and DataSource properties.
    ''' </summary>
    Friend ReadOnly Property FirstDate() As Date
        Get
            Return timeLine1.FirstDate
        End Get
    End Property

    Friend ReadOnly Property LastDate() As Date
        Get
            Return timeLine1.LastDate
        End Get
    End Property
    Friend ReadOnly Property StartTimeMember() As String
        Get
            Return timeLine1.StartTimeMember
        End Get
    End Property
    Friend ReadOnly Property EndTimeMember() As String
        Get
            Return timeLine1.EndTimeMember
        End Get
    End Property
    Friend ReadOnly Property TextMember() As String
        Get
            Return timeLine1.TextMember
        End Get
    End Property
    Friend ReadOnly Property WorkWeek() As Janus.Windows.TimeLine.DayOfWeek
        Get
            Return timeLine1.WorkWeek
        End Get
    End Property
    Friend ReadOnly Property TimeFormat() As Janus.Windows.TimeLine.TimeFormat
        Get
            Return timeLine1.TimeFormat
        End Get
    End Property
    Friend ReadOnly Property TimescaleTiers() As Janus.Windows.TimeLine.TimescaleTiers
        Get
            Return timeLine1.TimescaleTiers
        End Get
    End Property
    Friend ReadOnly Property WorkStartTime() As TimeSpan
        Get
            Return timeLine1.WorkStartTime
        End Get
    End Property
    Friend ReadOnly Property WorkEndTime() As TimeSpan
        Get
            Return timeLine1.WorkEndTime
        End Get
    End Property
    Friend ReadOnly Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return timeLine1.ImageList
        End Get
    End Property

    Friend ReadOnly Property WorkingHourSchema() As Janus.Windows.TimeLine.WorkingHoursSchema
        Get
            Return timeLine1.WorkingHourSchema
        End Get
    End Property
    Friend ReadOnly Property Items() As Janus.Windows.TimeLine.TimeLineItemCollection
        Get
            Return timeLine1.Items
        End Get
    End Property

    Friend Property RowHeight() As Integer
        Get
            Return timeLine1.RowHeight
        End Get
        Set(ByVal value As Integer)
            timeLine1.RowHeight = value
        End Set
    End Property
    Friend ReadOnly Property IntervalSize() As Integer
        Get
            Return timeLine1.IntervalSize
        End Get
    End Property
    Friend ReadOnly Property TopTier() As Janus.Windows.TimeLine.Timescale
        Get
            Return timeLine1.TopTier
        End Get
    End Property
    Friend ReadOnly Property MiddleTier() As Janus.Windows.TimeLine.Timescale
        Get
            Return timeLine1.MiddleTier
        End Get
    End Property
    Friend ReadOnly Property BottomTier() As Janus.Windows.TimeLine.Timescale
        Get
            Return timeLine1.BottomTier
        End Get
    End Property

    Friend ReadOnly Property Fields() As Janus.Windows.TimeLine.TimeLineFieldCollection
        Get
            Return timeLine1.Fields
        End Get
    End Property
    Friend ReadOnly Property FormatConditions() As Janus.Windows.TimeLine.TimeLineFormatConditionCollection
        Get
            Return timeLine1.FormatConditions
        End Get
    End Property
    Friend Property DataSource() As Object
        Get
            Return timeLine1.DataSource
        End Get
        Set(ByVal value As Object)
            timeLine1.DataSource = value
        End Set
    End Property
    ''' <summary>
    ''' Suspend and Resume bracket tier changes so that intervals can be set in any order without
    ''' the control validating an intermediate combination.
    ''' </summary>
    Friend Sub SuspendTimescaleValidation()
        timeLine1.SuspendTimescaleValidation()
    End Sub
    Friend Sub ResumeTimescaleValidation()
        timeLine1.ResumeTimescaleValidation()
    End Sub
    Friend Sub Refetch()
        timeLine1.Refetch()
    End Sub
    Friend Function GetDateTimeAt() As Date
        Return timeLine1.GetDateTimeAt()
    End Function
    Friend Function HitTest() As Janus.Windows.TimeLine.TimeLineArea
        Return timeLine1.HitTest()
    End Function
    Friend Function GetItemAt() As Janus.Windows.TimeLine.TimeLineItem
        Return timeLine1.GetItemAt()
    End Function
    ''' <summary>
    ''' Moves the view only when the date lies outside the control's FirstDate..LastDate span; for
    ''' example, with days 1 to 14 showing, day 10 changes nothing, while day 20 becomes the first
    ''' date and is scrolled into view.
    ''' </summary>
    Friend Sub SetFirstDate(ByVal value As Date)
        If value >= FirstDate And value <= LastDate Then Return
        timeLine1.FirstDate = value
        timeLine1.EnsureVisible(value)
    End Sub
    Friend Sub SetIntervalSize(ByVal value As Integer)
        timeLine1.IntervalSize = value
    End Sub
    Friend Sub SetStartTimeMember(ByVal value As String)
        timeLine1.StartTimeMember = value
    End Sub
    Friend Sub SetEndTimeMember(ByVal value As String)
        timeLine1.EndTimeMember = value
    End Sub
    Friend Sub SetTextMember(ByVal value As String)
        timeLine1.TextMember = value
    End Sub
    Friend Sub SetImageList(ByVal imglst As System.Windows.Forms.ImageList)
        timeLine1.ImageList = imglst
    End Sub
    ''' <summary>
    ''' Groups are matched by key, so adding a group whose key already exists is ignored rather than
    ''' duplicated.
    ''' </summary>
    Friend Sub AddGroup(ByVal Group As Janus.Windows.TimeLine.TimeLineGroup)
        With timeLine1
            If .Groups.IndexOf(Group.Key) = -1 Then .Groups.Add(Group)
        End With
    End Sub
    ''' <summary>
    ''' After clearing or changing groups, SetGroupByWidth has to be called again, because drawing
    ''' uses the cached xGroupByWidth rather than the live group count.
    ''' </summary>
    Friend Sub ClearGroups()
        With timeLine1
            .Groups.Clear()
        End With
    End Sub
    ''' <summary>
    ''' Exposes the inner control itself, for callers that need members the wrappers above do not
    ''' cover.
    ''' </summary>
    Public ReadOnly Property TimeLineControl() As Janus.Windows.TimeLine.TimeLine
        Get
            Return timeLine1
        End Get
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
  ByVal HostFramework As Act.Framework.ActFramework, _
  ByVal UsrViewCalendar As UsrViewCalendar)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewCalendar = UsrViewCalendar
        ' Defaults go in before the weekend ranges and the first date, so the ranges added here
        ' sit alongside the one SetTimeLineDefault adds.
        SetTimeLineDefault()
        ' A failure here is logged and construction continues, leaving the control with its
        ' default first date.
        Try
            AddWeekendHighlights()
            timeLine1.FirstDate = Date.Today
        Catch ex As Exception
            LogError.Write(ex, "new:usrTimeLine")
        End Try
        ' Overrides the FixedSingle border set in SetTimeLineDefault; this line comes later, so it
        ' wins.
        timeLine1.BorderStyle = Janus.Windows.TimeLine.BorderStyle.None
        ' Makes the control hand item bars to DrawTimeLineArea instead of painting them itself.
        timeLine1.OwnerDrawnArea = Janus.Windows.TimeLine.OwnerDrawnArea.ItemsBarFormatStyle
        ' Wired with AddHandler rather than a Handles clause, so the handler runs only for
        ' instances built through this constructor.
        AddHandler timeLine1.DrawTimeLineArea, AddressOf timeLine1_DrawTimeLineArea
    End Sub
    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        Try
            ' Pages forward one week; a date the control rejects raises an exception that is
            ' ignored, leaving the view where it was.
            timeLine1.FirstDate = timeLine1.FirstDate.AddDays(7)
        Catch ex As Exception
        End Try

    End Sub
    Private Sub uiBtnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPrevious.Click
        Try
            ' Pages back one week, with the same ignored failure as the Next button.
            timeLine1.FirstDate = timeLine1.FirstDate.AddDays(-7)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub timeLine1_DrawTimeLineArea(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.DrawTimeLineAreaEventArgs)
        ' since the ItemsBarFormatStyle value was set to OwnerDrawnArea
        ' we have to check for this area and handle it accordingly

        'Set Relative spacing for picture 
        If e.OwnerDrawnArea = Janus.Windows.TimeLine.OwnerDrawnArea.ItemsBarFormatStyle Then
            ' Each bar starts with both arrows off; the checks below switch them on only for bars
            ' cut off at an edge.
            lDrawNextIcon = False
            lDrawPreviousIcon = False
            ' Activities always leave room for an arrow row under the icon; for other items the
            ' room is only kept when a project image will be drawn.
            If TypeOf e.Item.Tag Is Activity Then
                'Row Height and icon size are always fixed
                ' The icons are 22 pixels, so this puts the arrow icons at the bottom of the row.
                ' With the default RowHeight of 30 the offset is 8.
                ypictOffset = timeLine1.RowHeight - 22  ' row height & image size
            Else
                'Row Height and icon size are always fixed
                If ProjectImage Is Nothing = False Then
                    'offsets when project image included for gantt
                    ypictOffset = timeLine1.RowHeight - 22  ' row height & image size
                Else
                    ' Without a project image there is no icon row to clear, so the arrows sit at
                    ' the top of the row.
                    ypictOffset = 0
                End If

            End If

            'call new function to draw the round rectangle that is an under-laying border
            e.PaintBackground()

            ' Width and height are reduced by one so that the right and bottom strokes of the
            ' border fall inside the bar's bounds.
            DrawRoundRect(e.Graphics, _
             Pens.Gray, _
             e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1, 4)
            'setup string format to contain an Ellipsis when cut off
            Dim stringFormat As New StringFormat()
            ' Far line alignment puts text at the bottom of its rectangle, which is what the
            ' negative top offsets work against.
            stringFormat.LineAlignment = StringAlignment.Far
            stringFormat.Alignment = StringAlignment.Near
            stringFormat.Trimming = StringTrimming.EllipsisCharacter
            ' NoClip lets the text draw past its rectangle instead of being cut off at the
            ' rectangle edge.
            stringFormat.FormatFlags = StringFormatFlags.NoWrap Or StringFormatFlags.NoClip

            'Draw the text for the appointment
            'Keep the text right of the group headers when the bar is scrolled out on the left

            Dim xValue As Integer = e.Bounds.X
            ' With two groups of 100-pixel row headers, xGroupByWidth is 200, so a bar starting at
            ' X = 150 has its text and icon drawn from 200 and shows the previous arrow.
            If xValue < xGroupByWidth Then
                xValue = xGroupByWidth
                lDrawPreviousIcon = True
            End If

            'Determine if the bar runs past the right edge, if so show the next icon
            If timeLine1.Width < (e.Bounds.Width + e.Bounds.X) Then
                lDrawNextIcon = True
            End If

            ' Subject line: the rectangle is lifted 18 pixels and starts after the 22-pixel icon
            ' slot, so the subject sits above the comments line.
            e.Graphics.DrawString(e.Item.Text, timeLine1.Font, _
               e.ForeBrush, _
               New Rectangle(xValue + xPictureSize, e.Bounds.Y + xBotTextOffset, e.Bounds.Width, e.Bounds.Height), _
               stringFormat)

            ' Comments line: lifted only 2 pixels, so it is drawn near the bottom of the bar under
            ' the subject.
            e.Graphics.DrawString(e.Item.Comments, timeLine1.Font, _
               e.ForeBrush, _
               New Rectangle(xValue + xPictureSize, e.Bounds.Y + xTopTextOffset, e.Bounds.Width, e.Bounds.Height), _
               stringFormat)
            ' Both DrawString calls are done with the format, so it is released here.
            stringFormat.Dispose()
            'Draw the icon if there is one
            If TypeOf e.Item.Tag Is Activity Then
                ' The icon comes from the activity's type and is skipped when that type has no
                ' image.
                If CType(e.Item.Tag, Activity).Type.Image Is Nothing = False Then
                    e.Graphics.DrawImage(CType(e.Item.Tag, Activity).Type.Image, New Point(xValue + xImagetOffset, e.Bounds.Y + yImagetOffset))
                End If
            Else
                If ProjectImage Is Nothing = False Then
                    'offsets when project image included for gantt
                    e.Graphics.DrawImage(ProjectImage, New Point(xValue + xImagetOffset, e.Bounds.Y + yImagetOffset))
                End If
            End If

            If lDrawPreviousIcon = True Then
                ' Drawn at the clamped xValue so the arrow sits at the left edge of the visible
                ' part of the bar, below the icon by ypictOffset.
                e.Graphics.DrawImage(ImgPanels.Images("resultset_previous.png"), New Point(xValue + xImagetOffset, e.Bounds.Y + ypictOffset + yImagetOffset))
            End If
            If lDrawNextIcon = True Then
                ' Drawn 16 pixels from the control's right edge rather than relative to the bar,
                ' because the bar's end is off screen.
                e.Graphics.DrawImage(ImgPanels.Images("resultset_next.png"), New Point(timeLine1.Width - 16, e.Bounds.Y + ypictOffset + yImagetOffset))
            End If
            ' Tells the control the bar is fully painted, so it does not draw its own version over
            ' this one.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds a closed path clockwise from the top edge, joining four straight sides with quarter
    ''' arcs at the corners, and strokes it with the given pen; the draw handler calls it with
    ''' radius 4.
    ''' </summary>
    Private Function DrawRoundRect(ByVal g As Graphics, _
    ByVal p As Pen, ByVal x As Integer, ByVal y As Integer, _
    ByVal width As Integer, ByVal height As Integer, _
    ByVal radius As Integer)
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath

        gp.AddLine(x + radius, y, x + width - radius, y)
        gp.AddArc(x + width - radius, y, radius, radius, _
           270, 90)
        gp.AddLine(x + width, y + radius, x + width, y + height - radius)
        gp.AddArc(x + width - radius, y + height - radius, radius, radius, _
           0, 90)
        gp.AddLine(x + width - radius, y + height, x + radius, y + height)
        gp.AddArc(x, y + height - radius, radius, radius, _
           90, 90)
        gp.AddLine(x, y + height - radius, x, y + radius)
        gp.AddArc(x, y, radius, radius, _
           180, 90)

        gp.CloseFigure()
        'Draw the path to the screen,
        'and free resources
        g.DrawPath(p, gp)
        gp.Dispose()
    End Function
    Private Sub TimeLine1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timeLine1.DoubleClick
        Try
            Dim lampTimeLineArea As Janus.Windows.TimeLine.TimeLineArea
            ' The hit-test result tells subscribers what part of the control was double-clicked.
            lampTimeLineArea = timeLine1.HitTest()
            ' RaiseEvent runs subscriber handlers synchronously, so an exception in any of them is
            ' caught and logged here instead of reaching the control.
            RaiseEvent TimeLineDoubleClicked(sender, lampTimeLineArea)
        Catch ex As Exception
            LogError.Write(ex, "RaiseEvent:TimeLineDoubleClicked")
        End Try
    End Sub
    Private Sub TimeLine1_ItemChanging(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.ItemChangeCancelEventArgs) Handles timeLine1.ItemChanging
        Try
            ' The control's own argument object is passed on, so whatever a subscriber sets on it
            ' is seen by the control when the change is applied.
            RaiseEvent TimeLineItemChanging(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "RaiseEvent:TimeLineItemChanging")
        End Try
    End Sub
    Private Sub TimeLine1_DroppingItem(ByVal sender As Object, ByVal e As Janus.Windows.TimeLine.DroppingItemEventArgs) Handles timeLine1.DroppingItem
        Try
            ' As with item changes, subscribers get the control's argument object and can act on
            ' the drop through it.
            RaiseEvent TimeLineDroppingItem(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "RaiseEvent:TimeLineDroppingItem")
        End Try
    End Sub
    Private Sub TimeLine1_LastDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles timeLine1.LastDateChanged
        Try
            ' Lets subscribers respond when the visible range's end date moves.
            RaiseEvent TimeLineLastDateChanged(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "RaiseEvent:TimeLineLastDateChanged")
        End Try
    End Sub
    Private Sub uiBtnGroupBy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnGroupBy.Click
        Dim frm As New Gallanex.Common.Views.TimeLine_GroupByForm
        ' The dialog works on this control directly and gets the calendar view's preferences; a
        ' nonzero result repaints so the new grouping shows.
        If frm.ShowDialog(Me.HostFramework, Me.timeLine1, Me.UsrViewCalendar.PreferencesCVP) <> 0 Then
            Me.Refresh()
        End If
        ' The form is disposed whatever the dialog returned.
        frm.Dispose()
    End Sub
    Private Sub uiBtnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSettings.Click
        ' The settings button hands off to the calendar view, naming the tab to open.
        Me.UsrViewCalendar.OpenAbout("TabTimeLines")
    End Sub
    Private Sub SetTimeLineDefault()
        Try
            With timeLine1
                .AcceptsTab = True
                ' Drags may land on items, empty space, intervals or another timeline; only single
                ' selection and no in-place edits are allowed.
                .AllowItemDrag = Janus.Windows.TimeLine.AllowItemDrag.IntoItems Or _
                    Janus.Windows.TimeLine.AllowItemDrag.InToEmptyArea _
                    Or Janus.Windows.TimeLine.AllowItemDrag.IntoInterval Or Janus.Windows.TimeLine.AllowItemDrag.ToAnotherTimeline
                .AllowEdit = False
                .BorderStyle = Janus.Windows.TimeLine.BorderStyle.FixedSingle
                .MultiSelect = False
                .GridLines = Janus.Windows.TimeLine.GridLines.RowColumn
                .GridLineStyle = Janus.Windows.TimeLine.GridLineStyle.Dotted
                .Name = "Impact TimeLine"
                ' The draw handler's arrow placement is computed from this height (30 - 22 = 8
                ' pixels), and LoadPreferences may override it.
                .RowHeight = 30
                .ItemsBarFormatStyle.BackColor = Color.Blue
                .ItemsFormatStyle.BackColor = Color.White
                .ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.FitTimeInterval
                .ItemsLineStyle = Janus.Windows.TimeLine.ItemsLineStyle.LightningStraightLine
                .ShowLastGroupAsRowHeader = True
                Dim workHourRange As Janus.Windows.TimeLine.TimeLineHourRange = New Janus.Windows.TimeLine.TimeLineHourRange
                ' Saturday and Sunday get a light system colour as a non-working range.
                workHourRange.DayOfWeek = Janus.Windows.TimeLine.DayOfWeek.Sunday Or Janus.Windows.TimeLine.DayOfWeek.Saturday
                workHourRange.FormatStyle.BackColor = SystemColors.ControlLight
                .WorkingHourSchema.WorkingHoursRange.Add(workHourRange)
                ' With themes off, the colours set above are used as given.
                .ThemedAreas = Janus.Windows.TimeLine.ThemedArea.None
            End With
        Catch ex As Exception
            LogError.Write(ex, "SetTimeLineDefault")
        End Try
    End Sub
    Public Sub SetScheduleMode(ByVal ScheduleMode As Gallanex.Common.Views.UsrViewCalendar.ScheduleMode)
        Try
            ' Validation stays suspended until all three tier intervals are set, so the tiers are
            ' checked only once as a set.
            timeLine1.SuspendTimescaleValidation()
            timeLine1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.TwoTiers

            ' A mode that matches none of these cases leaves the tier intervals as they were.
            Select Case ScheduleMode
                Case UsrViewCalendar.ScheduleMode.DayView
                    timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
                    timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
                    timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
                Case UsrViewCalendar.ScheduleMode.WeekView, UsrViewCalendar.ScheduleMode.WorkWeek
                    timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
                    timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
                    timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
                Case UsrViewCalendar.ScheduleMode.MonthView
                    timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
                    timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
                    timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            End Select
            Try
                ' Resume is where an invalid tier set shows up, so it has its own handler that
                ' warns the user instead of only logging.
                timeLine1.ResumeTimescaleValidation()
            Catch exc As Exception
                MessageBox.Show(Me, _
                     "TIMELINE: An upper tier has less time per tick than one of the tiers below it." & _
                     vbCrLf & "Try the following:" & _
                     vbCrLf & "-Change the value in the tier's interval box." & _
                     vbCrLf & "-Change the number of units you want displayed in the tier's count box.", _
                     "TimeLine Sample", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        Catch ex As Exception
            LogError.Write(ex, "SetScheduleMode")
        End Try
    End Sub
    ''' <summary>
    ''' The width is the number of groups times the row header width, for example three groups at 80
    ''' pixels give 240; with no groups it is 0, so bar text starts at the bar itself.
    ''' </summary>
    Public Sub SetGroupByWidth()
        Try
            If Me.TimeLineControl.Groups.Count = 0 Then
                xGroupByWidth = 0
            Else
                xGroupByWidth = Me.TimeLineControl.Groups.Count * timeLine1.RowHeaderWidth
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetGroupByWidth")
        End Try

    End Sub

    Public Sub LoadPreferences(ByVal PreferencesCVP As Preferences_Calendar)
        Dim strPref As String
        Dim dow As Janus.Windows.TimeLine.DayOfWeek
        Try
            'WORK WEEK
            dow = 0
            ' Each day is OR'ed into the flag set only when its value is exactly "TRUE"; any other
            ' text, such as "True", leaves the day out.
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Monday") = "TRUE" Then dow = CType(dow Or Janus.Windows.TimeLine.DayOfWeek.Monday, Janus.Windows.TimeLine.DayOfWeek)
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Tuesday") = "TRUE" Then dow = CType(dow Or Janus.Windows.TimeLine.DayOfWeek.Tuesday, Janus.Windows.TimeLine.DayOfWeek)
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Wednesday") = "TRUE" Then dow = CType(dow Or Janus.Windows.TimeLine.DayOfWeek.Wednesday, Janus.Windows.TimeLine.DayOfWeek)
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Thursday") = "TRUE" Then dow = CType(dow Or Janus.Windows.TimeLine.DayOfWeek.Thursday, Janus.Windows.TimeLine.DayOfWeek)
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Friday") = "TRUE" Then dow = CType(dow Or Janus.Windows.TimeLine.DayOfWeek.Friday, Janus.Windows.TimeLine.DayOfWeek)
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Saturday") = "TRUE" Then dow = CType(dow Or Janus.Windows.TimeLine.DayOfWeek.Saturday, Janus.Windows.TimeLine.DayOfWeek)
            If PreferencesCVP.GetValue("Schedule.WorkWeek.Sunday") = "TRUE" Then dow = CType(dow Or Janus.Windows.TimeLine.DayOfWeek.Sunday, Janus.Windows.TimeLine.DayOfWeek)
            ' When no day was marked, the work week falls back to Monday through Friday rather
            ' than being left empty.
            If dow = 0 Then dow = Janus.Windows.TimeLine.DayOfWeek.Monday Or Janus.Windows.TimeLine.DayOfWeek.Tuesday _
               Or Janus.Windows.TimeLine.DayOfWeek.Wednesday Or Janus.Windows.TimeLine.DayOfWeek.Thursday _
               Or Janus.Windows.TimeLine.DayOfWeek.Friday
            timeLine1.WorkWeek = dow

            Dim WorkDayStart As String = String.Empty
            ' Stored as minutes after midnight; a value of 540 gives a start of 9:00, and a
            ' non-numeric value makes CType throw.
            WorkDayStart = PreferencesCVP.GetValue("Schedule.WorkStartTime")
            If WorkDayStart <> String.Empty Then
                timeLine1.WorkStartTime = New System.TimeSpan(0, CType(WorkDayStart, Integer), 0)
            Else
                ' 480 minutes is 8:00.
                timeLine1.WorkStartTime = New System.TimeSpan(0, 480, 0)
            End If

            WorkDayStart = PreferencesCVP.GetValue("Schedule.WorkEndTime")
            If WorkDayStart <> String.Empty Then
                timeLine1.WorkEndTime = New System.TimeSpan(0, CType(WorkDayStart, Integer), 0)
            Else
                ' 1020 minutes is 17:00.
                timeLine1.WorkEndTime = New System.TimeSpan(0, 1020, 0)
            End If

            ' Anything other than "TwentyFourHours", including an empty value, selects the 12-hour
            ' format.
            If PreferencesCVP.GetValue("Schedule.TimeFormat") = "TwentyFourHours" Then
                timeLine1.TimeFormat = Janus.Windows.TimeLine.TimeFormat.TwentyFourHours
            Else
                timeLine1.TimeFormat = Janus.Windows.TimeLine.TimeFormat.TwelveHours
            End If


            'RowHeight
            If PreferencesCVP.GetValue("TimeLine.RowHeight") <> String.Empty Then
                ' RowHeight is changed only when a value is stored, otherwise the 30 set in
                ' SetTimeLineDefault stays.
                timeLine1.RowHeight = CType(PreferencesCVP.GetValue("TimeLine.RowHeight"), Integer)
            End If
            ' An unknown or empty value falls back to a single tier.
            strPref = PreferencesCVP.GetValue("Timeline.TimescaleTiers")
            If strPref = "OneTier" Then
                timeLine1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.OneTier
            ElseIf strPref = "TwoTiers" Then
                timeLine1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.TwoTiers
            ElseIf strPref = "ThreeTiers" Then
                timeLine1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.ThreeTiers
            Else
                timeLine1.TimescaleTiers = Janus.Windows.TimeLine.TimescaleTiers.OneTier
            End If

            ' Each tier maps its stored interval name to the control's value and falls back to Day
            ' for anything not listed.
            strPref = PreferencesCVP.GetValue("Timeline.TopTier.Interval")
            If strPref = "Day" Then
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            ElseIf strPref = "Hour" Then
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
            ElseIf strPref = "Minute" Then
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Minute
            ElseIf strPref = "Month" Then
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
            ElseIf strPref = "Second" Then
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Second
            ElseIf strPref = "Week" Then
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
            ElseIf strPref = "Year" Then
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
            Else
                timeLine1.TopTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            End If
            ' A missing or non-numeric count makes CType throw; the outer handler rethrows, and
            ' the remaining settings, including the project image, are not applied.
            timeLine1.TopTier.Count = CType(PreferencesCVP.GetValue("Timeline.TopTier.Count"), Integer)
            timeLine1.TopTier.CustomFormat = PreferencesCVP.GetValue("Timeline.TopTier.CustomFormat")

            strPref = PreferencesCVP.GetValue("Timeline.MiddleTier.Interval")
            If strPref = "Day" Then
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            ElseIf strPref = "Hour" Then
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
            ElseIf strPref = "Minute" Then
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Minute
            ElseIf strPref = "Month" Then
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
            ElseIf strPref = "Second" Then
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Second
            ElseIf strPref = "Week" Then
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
            ElseIf strPref = "Year" Then
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
            Else
                timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            End If
            timeLine1.MiddleTier.Count = CType(PreferencesCVP.GetValue("Timeline.MiddleTier.Count"), Integer)
            timeLine1.MiddleTier.CustomFormat = PreferencesCVP.GetValue("Timeline.MiddleTier.CustomFormat")


            strPref = PreferencesCVP.GetValue("Timeline.BottomTier.Interval")
            If strPref = "Day" Then
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            ElseIf strPref = "Hour" Then
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Hour
            ElseIf strPref = "Minute" Then
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Minute
            ElseIf strPref = "Month" Then
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
            ElseIf strPref = "Second" Then
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Second
            ElseIf strPref = "Week" Then
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
            ElseIf strPref = "Year" Then
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Year
            Else
                timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Day
            End If
            timeLine1.BottomTier.Count = CType(PreferencesCVP.GetValue("Timeline.BottomTier.Count"), Integer)
            timeLine1.BottomTier.CustomFormat = PreferencesCVP.GetValue("Timeline.BottomTier.CustomFormat")


            'retrieve the project image
            Try
                ' Hiding the icon clears the project image, which also stops the draw handler from
                ' reserving an arrow row for non-activity bars.
                If PreferencesCVP.GetValue("Schedule.HideIconAndText") = "TRUE" Then
                    ProjectImage = Nothing
                Else
                    Dim bm As Bitmap = Nothing
                    ' The embedded bitmap is the default. A file named after the project entity in
                    ' the workgroup's Gallanex\Toolkit folder replaces it when present.
                    bm = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable32.bmp")
                    ' The file path is built from the workgroup folder and the calendar view's
                    ' project entity name.
                    Dim strFile As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\" & "Gallanex" & "\" & "Toolkit" & "\" & Me.UsrViewCalendar.EntityNameProject & ".jpg"
                    If IO.File.Exists(strFile) = True Then
                        ' The file is opened read-only while allowing others to keep writing it,
                        ' so a file in use elsewhere can still be read.
                        Using fs As New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                            Using loaded As Image = Bitmap.FromStream(fs)
                                ' Copying into a new Bitmap detaches the image from the stream, so
                                ' both Using blocks can close the file without invalidating the
                                ' picture.
                                bm = New Bitmap(loaded)
                            End Using
                        End Using
                    End If
                    ' Whichever bitmap won, embedded or from file, is reduced to a 16-pixel
                    ' thumbnail; a failure anywhere in this block is ignored and the previous
                    ' ProjectImage stays.
                    ProjectImage = Images.CreateThumbNail(bm, 16)
                End If
            Catch ex1 As Exception
            End Try

        Catch ex As Exception
            ' Errors from the preference reads above are passed to the caller after the settings
            ' before the failing line have already been applied.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Turns the grid colour rules into timeline format conditions, each pairing a filter on one
    ''' field with the rule's colours and font flags.
    ''' </summary>
    Public Sub BindColors(ByVal aryColorRules As ArrayList)
        Dim rule As myGridEXFormatCondition
        Try
            ' The rules are bound afresh each time, so disabled ones do not carry over.
            timeLine1.FormatConditions.Clear()
            ' Conditions are looked up by field name, so with no fields there is nothing to bind
            ' and the control is left with no conditions.
            If timeLine1.Fields.Count = 0 Then Return
            ' Each element is cast to the rule type by the loop itself; an element of another type
            ' throws outside the inner handler and ends the binding at that point.
            For Each rule In aryColorRules
                Try
                    ' Disabled rules are skipped; a rule that fails, for example by naming a field
                    ' the timeline lacks, is dropped while later rules still bind.
                    If rule.Enabled = True Then
                        Dim TLFC As New Janus.Windows.TimeLine.TimeLineFormatCondition()
                        Dim TLFC2 As Janus.Windows.TimeLine.TimeLineFilterCondition

                        ' An operator of None, or one not listed below, leaves the operator at its
                        ' default value.
                        Dim ColorOperator As Janus.Windows.Schedule.ConditionOperator = Nothing
                        If rule.ConditionOperator <> Janus.Windows.GridEX.ConditionOperator.None Then
                            Select Case rule.ConditionOperator
                                Case Janus.Windows.GridEX.ConditionOperator.BeginsWith
                                    ColorOperator = 4
                                Case Janus.Windows.GridEX.ConditionOperator.Contains
                                    ColorOperator = 8
                                Case Janus.Windows.GridEX.ConditionOperator.EndsWith
                                    ColorOperator = 16
                                Case Janus.Windows.GridEX.ConditionOperator.Equal
                                    ColorOperator = Janus.Windows.Schedule.ConditionOperator.Equal
                                Case Janus.Windows.GridEX.ConditionOperator.Greater
                                    ColorOperator = Janus.Windows.Schedule.ConditionOperator.GreaterThan
                                Case Janus.Windows.GridEX.ConditionOperator.GreaterThanOrEqualTo
                                    ColorOperator = Janus.Windows.Schedule.ConditionOperator.GreaterThanOrEqualTo
                                Case Janus.Windows.GridEX.ConditionOperator.Less
                                    ColorOperator = Janus.Windows.Schedule.ConditionOperator.LessThan
                                Case Janus.Windows.GridEX.ConditionOperator.LessThanOrEqualTo
                                    ColorOperator = Janus.Windows.Schedule.ConditionOperator.LessThanOrEqualTo
                            End Select
                        End If
                        ' Replaces the condition created at the declaration, now tied to the
                        ' rule's field, operator and first value.
                        TLFC = New Janus.Windows.TimeLine.TimeLineFormatCondition(timeLine1.Fields(rule.Column.DataMember.ToString),
                               ColorOperator, rule.Value1)

                        ' The filter holds the same field, operator and value; attached below, it
                        ' decides which items receive the format.
                        TLFC2 = New Janus.Windows.TimeLine.TimeLineFilterCondition(timeLine1.Fields(rule.Column.DataMember.ToString),
                               ColorOperator, rule.Value1)

                        TLFC.FormatStyle = New Janus.Windows.TimeLine.TimeLineFormatStyle()
                        TLFC.FormatStyle.ForeColor = rule.FormatStyle.ForeColor
                        TLFC.FormatStyle.BackColor = rule.FormatStyle.BackColor
                        TLFC.FormatStyle.FontBold = rule.FormatStyle.FontBold
                        TLFC.FormatStyle.FontItalic = rule.FormatStyle.FontItalic
                        TLFC.FormatStyle.FontStrikeout = rule.FormatStyle.FontStrikeout
                        TLFC.FormatStyle.FontUnderline = rule.FormatStyle.FontUnderline

                        TLFC.FilterCondition = TLFC2
                        TLFC.FormatStyle.BackgroundGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Horizontal
                        ' A horizontal gradient from a colour to itself paints as a solid fill in
                        ' the rule's back colour.
                        TLFC.FormatStyle.BackColorGradient = TLFC.FormatStyle.BackColor
                        ' Only rules that get this far are added, so the control ends up with one
                        ' condition per enabled rule that bound.
                        timeLine1.FormatConditions.Add(TLFC)
                    End If
                Catch ex As Exception
                End Try

            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Adds a second weekend range alongside the one from SetTimeLineDefault, covering 8:00 to
    ''' 10:00 on Saturday and Sunday in gray.
    ''' </summary>
    Private Sub AddWeekendHighlights()
        Dim workHourRange As Janus.Windows.TimeLine.TimeLineHourRange = New Janus.Windows.TimeLine.TimeLineHourRange
        workHourRange.EndTime = New System.TimeSpan(10, 0, 0)
        workHourRange.StartTime = New System.TimeSpan(8, 0, 0)
        workHourRange.DayOfWeek = Janus.Windows.TimeLine.DayOfWeek.Sunday Or Janus.Windows.TimeLine.DayOfWeek.Saturday
        workHourRange.FormatStyle.BackColor = Color.Gray
        timeLine1.WorkingHourSchema.WorkingHoursRange.Add(workHourRange)
    End Sub

End Class
