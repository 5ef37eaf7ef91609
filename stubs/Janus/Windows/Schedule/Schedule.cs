// Stands in for Janus.Windows.Schedule.Schedule: a control bound to a list of appointments whose
// Fields are the fields of that list.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
    public class Schedule : Control
    {
        private readonly ScheduleFieldCollection fields = new ScheduleFieldCollection();

        public object DataSource { get; set; }

        // The schedule's events that the views handle; the stand-in shows no appointments of its
        // own, so the user actions that raise them in the real control do not occur here.
        public event System.EventHandler SelectedDaysChanged;
        public event System.EventHandler CurrentOwnerChanged;
        public event System.EventHandler SelectedAppointmentsChanged;
        public event System.EventHandler<DrawScheduleAreaEventArgs> DrawScheduleArea;
        public event System.EventHandler<AppointmentEventArgs> AppointmentAdded;
        public event System.EventHandler<AppointmentEventArgs> AppointmentDoubleClick;
        public event System.EventHandler<AppointmentChangeCancelEventArgs> AppointmentChanging;
        public event System.EventHandler<AppointmentDragEventArgs> AppointmentDrag;
        public event System.EventHandler<DroppingAppointmentEventArgs> DroppingAppointment;
        public event System.EventHandler<AppointmentEventArgs> AppointmentDropped;

        public string DataMember { get; set; }

        private readonly ScheduleDateCollection dates = new ScheduleDateCollection { System.DateTime.Today };

        private ScheduleView view = ScheduleView.Day;

        /// <summary>The view; changing it lays the dates out again from Date.</summary>
        public ScheduleView View
        {
            get { return view; }
            set
            {
                view = value;
                Date = Date;
            }
        }

        /// <summary>The date the view starts from: one day, a (work) week from it, or the six weeks from
        /// the Sunday on or before the first of its month.</summary>
        public System.DateTime Date
        {
            get { return dates.Count == 0 ? System.DateTime.Today : dates[0]; }
            set
            {
                System.DateTime first = value.Date;
                int count = 1;
                switch (view)
                {
                    case ScheduleView.WorkWeek: count = 5; break;
                    case ScheduleView.Week: count = 7; break;
                    case ScheduleView.Month:
                        first = new System.DateTime(first.Year, first.Month, 1);
                        first = first.AddDays(-(int)first.DayOfWeek);
                        count = monthWeeks * 7;
                        break;
                }
                dates.Clear();
                for (int i = 0; i < count; i++)
                    dates.Add(first.AddDays(i));
                if (DatesChanged != null) DatesChanged(this, System.EventArgs.Empty);
                Invalidate();
            }
        }

        /// <summary>Shows the next day, week or month.</summary>
        public void MoveNext()
        {
            Date = view == ScheduleView.Month ? Date.AddDays(14).AddMonths(1) : Date.AddDays(dates.Count == 5 ? 7 : System.Math.Max(1, dates.Count));
        }

        /// <summary>Shows the previous day, week or month.</summary>
        public void MovePrevious()
        {
            Date = view == ScheduleView.Month ? Date.AddDays(14).AddMonths(-1) : Date.AddDays(-(dates.Count == 5 ? 7 : System.Math.Max(1, dates.Count)));
        }

        private readonly ScheduleAppointmentCollection appointments = new ScheduleAppointmentCollection();

        public ScheduleAppointmentCollection Appointments
        {
            get { return appointments; }
        }

        /// <summary>Writes the appointments (key, text, description, start, end, all-day) to the stream as XML.</summary>
        public void SaveAppointments(System.IO.Stream stream)
        {
            System.Xml.Linq.XElement root = new System.Xml.Linq.XElement("Appointments");
            foreach (ScheduleAppointment a in appointments)
                root.Add(new System.Xml.Linq.XElement("Appointment",
                    new System.Xml.Linq.XAttribute("Key", a.Key ?? ""),
                    new System.Xml.Linq.XAttribute("Text", a.Text ?? ""),
                    new System.Xml.Linq.XAttribute("Description", a.Description ?? ""),
                    new System.Xml.Linq.XAttribute("StartTime", a.StartTime),
                    new System.Xml.Linq.XAttribute("EndTime", a.EndTime),
                    new System.Xml.Linq.XAttribute("AllDayEvent", a.AllDayEvent)));
            root.Save(stream);
        }

        /// <summary>Adds the appointments that SaveAppointments wrote to the stream.</summary>
        public void LoadAppointments(System.IO.Stream stream)
        {
            foreach (System.Xml.Linq.XElement e in System.Xml.Linq.XElement.Load(stream).Elements("Appointment"))
                appointments.Add(new ScheduleAppointment
                {
                    Key = (string)e.Attribute("Key"),
                    Text = (string)e.Attribute("Text"),
                    Description = (string)e.Attribute("Description"),
                    StartTime = (System.DateTime)e.Attribute("StartTime"),
                    EndTime = (System.DateTime)e.Attribute("EndTime"),
                    AllDayEvent = (bool)e.Attribute("AllDayEvent")
                });
        }

        private readonly ScheduleAppointmentCollection selectedAppointments = new ScheduleAppointmentCollection();

        /// <summary>The appointments the user has selected (Add to select one; SelectedAppointmentsChanged tells of changes made by the control).</summary>
        public ScheduleAppointmentCollection SelectedAppointments
        {
            get { return selectedAppointments; }
        }

        /// <summary>The appointments on the date (those that start on it, or span it) that meet the FilterCondition, earliest first.</summary>
        public ScheduleAppointment[] GetAppointmentsFromDate(System.DateTime date)
        {
            System.Collections.Generic.List<ScheduleAppointment> found = new System.Collections.Generic.List<ScheduleAppointment>();
            foreach (ScheduleAppointment a in appointments)
                if (a.StartTime.Date <= date.Date && (a.EndTime > a.StartTime ? a.EndTime : a.StartTime).Date >= date.Date
                    && (FilterCondition == null || FilterCondition.Matches(a)))
                    found.Add(a);
            found.Sort(delegate (ScheduleAppointment x, ScheduleAppointment y) { return x.StartTime.CompareTo(y.StartTime); });
            return found.ToArray();
        }

        private readonly ScheduleFormatConditionCollection formatConditions = new ScheduleFormatConditionCollection();

        /// <summary>The formats appointments meeting conditions take, first first.</summary>
        public ScheduleFormatConditionCollection FormatConditions { get { return formatConditions; } }

        /// <summary>The condition the appointments shown must meet (null: all are shown).</summary>
        public ScheduleFilterCondition FilterCondition { get; set; }

        /// <summary>The filter in force: the FilterCondition set (null for none).</summary>
        public ScheduleFilterCondition FilterConditionApplied { get { return FilterCondition; } }

        /// <summary>The format of the first of the FormatConditions the appointment meets; null where it meets none.</summary>
        public ScheduleFormatStyle GetFormatStyle(ScheduleAppointment appointment)
        {
            foreach (ScheduleFormatCondition c in formatConditions)
                if (c.Matches(appointment)) return c.FormatStyle;
            return null;
        }

        // The colours and fonts of the schedule's areas, kept as set.
        public ScheduleFormatStyle AppointmentsFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle SelectedFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle MonthDaysFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle AlternatingMonthDaysFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle HourBackgroundStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle WorkingHourBackgroundStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle WeekDaysBackgroundStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle AllDayAreaBackgroundStyle { get; } = new ScheduleFormatStyle();

        private readonly ScheduleAppointmentOwnerCollection owners = new ScheduleAppointmentOwnerCollection();

        public Schedule()
        {
            owners.Schedule = this;
            DoubleBuffered = true;
        }

        /// <summary>The owners (columns) of a multi-owner schedule.</summary>
        public ScheduleAppointmentOwnerCollection Owners { get { return owners; } }

        /// <summary>Whether the schedule shows a column per owner.</summary>
        public bool MultiOwner { get; set; }

        /// <summary>The field of the appointments that holds their owner's value.</summary>
        public string OwnerMember { get; set; } = "";

        private ScheduleAppointmentOwner currentOwner;

        /// <summary>The owner whose column is current; setting it raises CurrentOwnerChanged.</summary>
        public ScheduleAppointmentOwner CurrentOwner
        {
            get { return currentOwner; }
            set
            {
                if (currentOwner == value) return;
                currentOwner = value;
                if (CurrentOwnerChanged != null) CurrentOwnerChanged(this, System.EventArgs.Empty);
            }
        }

        private DateRange selectedDays;

        /// <summary>The days selected (the first date shown until others are set); setting it raises SelectedDaysChanged.</summary>
        public DateRange SelectedDays
        {
            get { return selectedDays ?? new DateRange(Date, Date); }
            set
            {
                selectedDays = value;
                if (SelectedDaysChanged != null) SelectedDaysChanged(this, System.EventArgs.Empty);
            }
        }

        /// <summary>The first and last dates shown.</summary>
        public DateRange DateRange
        {
            get { return new DateRange(dates.Count == 0 ? Date : dates[0], dates.Count == 0 ? Date : dates[dates.Count - 1]); }
        }

        private readonly System.Collections.Generic.Dictionary<System.DateTime, System.Drawing.Color> dateBackColors = new System.Collections.Generic.Dictionary<System.DateTime, System.Drawing.Color>();

        /// <summary>Gives a date its own background colour (Color.Empty: the schedule's).</summary>
        public void SetDateBackColor(System.DateTime date, System.Drawing.Color color)
        {
            if (color.IsEmpty) dateBackColors.Remove(date.Date); else dateBackColors[date.Date] = color;
            Invalidate();
        }

        /// <summary>The areas a DrawScheduleArea handler draws.</summary>
        public OwnerDrawnArea OwnerDrawnArea { get; set; }

        // The day view's settings, kept as set.
        public Interval Interval { get; set; } = Interval.ThirtyMinutes;
        public int RowHeight { get; set; } = 20;
        public System.Drawing.Font DayFont { get; set; }
        public System.Drawing.Font MonthFont { get; set; }
        public int DayStartHour { get; set; } = 8;
        public int DayEndHour { get; set; } = 17;
        public System.TimeSpan WorkStartTime { get; set; } = System.TimeSpan.FromHours(8);
        public System.TimeSpan WorkEndTime { get; set; } = System.TimeSpan.FromHours(17);
        public System.TimeSpan FirstVisibleTime { get; set; } = System.TimeSpan.FromHours(8);
        public TimeFormat TimeFormat { get; set; }
        public ClockStyle ClockStyle { get; set; }
        public bool ShowTimeAsClocks { get; set; }
        public bool ShowAllDayArea { get; set; } = true;
        public int MaxAllDayRows { get; set; }
        public bool ShowToolTips { get; set; } = true;
        public TriState HighlightCurrentTime { get; set; }
        public VisualStyle VisualStyle { get; set; }
        public HideSelection HideSelection { get; set; }
        public new BorderStyle BorderStyle { get; set; }
        public AddNewMode AddNewMode { get; set; }
        public bool AllowEdit { get; set; } = true;
        public bool AllowDelete { get; set; } = true;
        public bool AllowDayResize { get; set; } = true;
        public bool MultiSelect { get; set; } = true;
        public System.Windows.Forms.ImageList ImageList { get; set; }
        public System.Drawing.StringAlignment AllDayEventsAlignment { get; set; }
        public bool DayNavigationButtons { get; set; }
        public System.Drawing.Color GridLineColor { get; set; } = System.Drawing.Color.Empty;
        public Appearance HeaderAppearance { get; set; }
        public OfficeColorScheme OfficeColorScheme { get; set; }
        public System.Drawing.Color OfficeCustomColor { get; set; } = System.Drawing.Color.Empty;
        public OfficeScrollBarStyle OfficeScrollBarStyle { get; set; }
        public TriState ShowAllDayAreaScrollBar { get; set; }
        public bool ShowFindAppointmentButtons { get; set; }
        public bool ShowMinutesInTimeNavigator { get; set; }
        public TimeHintOnAppointments ShowTimeHintOnAppointments { get; set; }
        public TriState ShowWeekHeaders { get; set; }
        public VerticalScrollBar VerticalScrollBar { get; set; }

        // Settings the calendar view sets and reads back; kept as given.
        public bool AcceptsTab { get; set; }
        public bool AllowDragInNonWorkingTime { get; set; } = true;
        public AllowAppointmentDrag AllowAppointmentDrag { get; set; }
        public bool CompressWeekEnds { get; set; }
        public bool ContinuousScroll { get; set; }
        public int DayColumns { get; set; }
        public HiddenAppointmentMode HiddenAppointmentMode { get; set; }
        public HourEvenOdd HourEvenOdd { get; set; }
        public bool ShowOwnerList { get; set; }
        public bool ShowOwnersHeader { get; set; }
        public System.Drawing.Font WeekFont { get; set; }
        public string AppointmentsPrefix { get; set; } = "";
        public string CustomDateFormat { get; set; } = "";
        public ScheduleVisualStyleAreas VisualStyleAreas { get; } = new ScheduleVisualStyleAreas();

        // The names of the fields of the bound list that hold each appointment's values.
        public string StartTimeMember { get; set; } = "";
        public string EndTimeMember { get; set; } = "";
        public string TextMember { get; set; } = "";
        public string DescriptionMember { get; set; } = "";
        public string RecurrenceInfoMember { get; set; } = "";
        public string AppointmentSettingsMember { get; set; } = "";

        /// <summary>Raised when the dates shown change.</summary>
        public event System.EventHandler DatesChanged;

        /// <summary>The days of the work week and the first day of the week.</summary>
        public ScheduleDayOfWeek WorkWeek { get; set; } = ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Tuesday | ScheduleDayOfWeek.Wednesday | ScheduleDayOfWeek.Thursday | ScheduleDayOfWeek.Friday;
        public ScheduleDayOfWeek FirstDayOfWeek { get; set; } = ScheduleDayOfWeek.Sunday;

        /// <summary>The hours the schedule shades, and the dates that are exceptions to them.</summary>
        public WorkingHoursSchema WorkingHourSchema { get; } = new WorkingHoursSchema();

        /// <summary>The appointment the program is working on (kept as set).</summary>
        public ScheduleAppointment CurrentAppointment { get; set; }

        /// <summary>Scrolls the day view to the time: it becomes the first time shown.</summary>
        public void EnsureVisible(System.TimeSpan time)
        {
            FirstVisibleTime = time;
            Invalidate();
        }

        // The stand-in lays the dates shown out as a list: for each date a heading row, then a row for each of
        // its appointments (those its FilterCondition lets through), each RowHeight high.
        private System.Collections.Generic.List<System.Tuple<System.DateTime, ScheduleAppointment>> Rows()
        {
            System.Collections.Generic.List<System.Tuple<System.DateTime, ScheduleAppointment>> rows = new System.Collections.Generic.List<System.Tuple<System.DateTime, ScheduleAppointment>>();
            foreach (System.DateTime date in dates)
            {
                rows.Add(System.Tuple.Create(date, (ScheduleAppointment)null));
                foreach (ScheduleAppointment a in GetAppointmentsFromDate(date))
                    if (a.Visible) rows.Add(System.Tuple.Create(date, a));
            }
            return rows;
        }

        private System.Tuple<System.DateTime, ScheduleAppointment> RowAt(int y)
        {
            System.Collections.Generic.List<System.Tuple<System.DateTime, ScheduleAppointment>> rows = Rows();
            int index = RowHeight > 0 ? y / RowHeight : -1;
            return index >= 0 && index < rows.Count ? rows[index] : null;
        }

        /// <summary>The appointment at a point of the control, or null.</summary>
        public ScheduleAppointment GetAppointmentAt(int x, int y)
        {
            System.Tuple<System.DateTime, ScheduleAppointment> row = RowAt(y);
            return row == null ? null : row.Item2;
        }

        /// <summary>The date under the mouse (the first date shown where there is none).</summary>
        public System.DateTime GetDateAt()
        {
            System.Tuple<System.DateTime, ScheduleAppointment> row = RowAt(PointToClient(MousePosition).Y);
            return row == null ? Date : row.Item1;
        }

        /// <summary>The time of day under the mouse: the start of the appointment there, else the first time shown.</summary>
        public System.TimeSpan GetTimeAt()
        {
            System.Tuple<System.DateTime, ScheduleAppointment> row = RowAt(PointToClient(MousePosition).Y);
            return row != null && row.Item2 != null ? row.Item2.StartTime.TimeOfDay : FirstVisibleTime;
        }

        /// <summary>What lies under the mouse: an appointment, a date, or nothing past the dates shown.</summary>
        public HitTest HitTest
        {
            get
            {
                System.Tuple<System.DateTime, ScheduleAppointment> row = RowAt(PointToClient(MousePosition).Y);
                if (row == null) return HitTest.BeyondDaysOnView;
                return row.Item2 != null ? HitTest.Appointment : HitTest.Days;
            }
        }

        /// <summary>Draws the dates shown (in their own back colours) with their appointments.</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int y = 0;
            foreach (System.Tuple<System.DateTime, ScheduleAppointment> row in Rows())
            {
                System.Drawing.Rectangle bounds = new System.Drawing.Rectangle(0, y, ClientSize.Width, RowHeight);
                if (row.Item2 == null)
                {
                    System.Drawing.Color back;
                    if (!dateBackColors.TryGetValue(row.Item1.Date, out back)) back = System.Drawing.SystemColors.Control;
                    using (System.Drawing.SolidBrush brush = new System.Drawing.SolidBrush(back)) e.Graphics.FillRectangle(brush, bounds);
                    TextRenderer.DrawText(e.Graphics, row.Item1.ToLongDateString(), Font, bounds, ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
                }
                else
                {
                    row.Item2.Bounds = bounds;
                    string text = (row.Item2.AllDayEvent ? "" : row.Item2.StartTime.ToShortTimeString() + " - " + row.Item2.EndTime.ToShortTimeString() + "  ") + row.Item2.Text;
                    TextRenderer.DrawText(e.Graphics, text, Font, new System.Drawing.Rectangle(16, y, ClientSize.Width - 16, RowHeight), ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
                }
                y += RowHeight;
            }
        }

        /// <summary>The length of a day-view row in minutes, as its Interval gives it.</summary>
        public int MinuteInterval
        {
            get
            {
                switch (Interval)
                {
                    case Interval.FiveMinutes: case Interval.Minutes5: return 5;
                    case Interval.TenMinutes: case Interval.Minutes10: return 10;
                    case Interval.FifteenMinutes: case Interval.Minutes15: return 15;
                    case Interval.TwentyMinutes: case Interval.Minutes20: return 20;
                    case Interval.SixtyMinutes: case Interval.Hour: return 60;
                    case Interval.threeHours: return 180;
                    case Interval.days: return 1440;
                    default: return 30;
                }
            }
        }
        public TriState ViewNavigationMode { get; set; }

        /// <summary>The first hour row shown at the top of the day view (a row per half hour).</summary>
        public int VerticalScrollPosition { get; set; }

        private int monthWeeks = 6;

        /// <summary>The number of weeks of dates shown; setting it gives the month view that many weeks.</summary>
        public int Weeks
        {
            get { return (dates.Count + 6) / 7; }
            set
            {
                if (value < 1) return;
                monthWeeks = value;
                if (view == ScheduleView.Month) Date = dates.Count > 7 ? dates[7] : Date;
            }
        }

        /// <summary>The dates the schedule shows, first first (today until others are set).</summary>
        public ScheduleDateCollection Dates
        {
            get { return dates; }
        }

        public ScheduleFieldCollection Fields
        {
            get { return fields; }
        }

        /// <summary>Reads the field names of the data source's list (the list the data member names; as the
        /// grid's stand-in reads its list, since Mono's ListBindingHelper lacks the three-argument lookup).</summary>
        public void RetrieveFields()
        {
            fields.Clear();
            if (DataSource != null)
                foreach (PropertyDescriptor p in ListBindingHelper.GetListItemProperties(ListBindingHelper.GetList(DataSource, DataMember)))
                    fields.Add(new ScheduleField(p.Name));
        }
    }
}
