// Stands in for Janus.Windows.Schedule.Calendar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class Calendar : System.Windows.Forms.MonthCalendar, System.ComponentModel.ISupportInitialize
    {
        // The designer brackets its settings with BeginInit and EndInit; the calendar applies each as it comes.
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The date that has the focus (the first selected date).</summary>
        public System.DateTime CurrentDate
        {
            get { return SelectionStart; }
            set { SetDate(value); }
        }

        /// <summary>What a click selects, as set.</summary>
        public CalendarSelectionStyle SelectionStyle { get; set; }

        /// <summary>How the first week of the year is counted for the week numbers.</summary>
        public System.Globalization.CalendarWeekRule WeekRule { get; set; } = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule;

        private Schedule schedule;
        private bool following;

        /// <summary>The schedule the calendar drives: a date chosen here becomes the date it shows, and the calendar
        /// follows the dates the schedule shows (selected, their month shown; in the month view, that month's days).</summary>
        public Schedule Schedule
        {
            get { return schedule; }
            set
            {
                if (schedule != null) schedule.DatesChanged -= ScheduleDatesChanged;
                schedule = value;
                if (schedule == null) return;
                schedule.DatesChanged += ScheduleDatesChanged;
                ScheduleDatesChanged(schedule, System.EventArgs.Empty);
            }
        }

        private void ScheduleDatesChanged(object sender, System.EventArgs e)
        {
            if (schedule.Dates.Count == 0) return;
            System.DateTime first = schedule.Dates[0], last = schedule.Dates[schedule.Dates.Count - 1];
            if (schedule.View == ScheduleView.Month)
            {
                System.DateTime middle = schedule.Dates[schedule.Dates.Count / 2];
                first = new System.DateTime(middle.Year, middle.Month, 1);
                last = first.AddMonths(1).AddDays(-1);
            }
            following = true;
            try { SelectedDates = new System.DateTime[] { first, last }; }
            finally { following = false; }
        }

        protected override void OnDateChanged(System.Windows.Forms.DateRangeEventArgs drevent)
        {
            base.OnDateChanged(drevent);
            if (schedule != null && !following) schedule.Date = drevent.Start;
        }

        /// <summary>The first month shown; setting it shows the month of the date.</summary>
        public System.DateTime FirstMonth
        {
            get { return GetDisplayRange(true).Start; }
            set { SetDate(value); }
        }

        /// <summary>The first and last dates shown.</summary>
        public DateRange DatesRange
        {
            get
            {
                System.Windows.Forms.SelectionRange range = GetDisplayRange(false);
                return new DateRange(range.Start, range.End);
            }
        }

        /// <summary>Whether the week numbers show.</summary>
        public bool WeekNumbers
        {
            get { return ShowWeekNumbers; }
            set { ShowWeekNumbers = value; }
        }

        /// <summary>The dates selected; setting them selects the span from the first to the last.</summary>
        public System.DateTime[] SelectedDates
        {
            get
            {
                System.Collections.Generic.List<System.DateTime> dates = new System.Collections.Generic.List<System.DateTime>();
                for (System.DateTime d = SelectionStart.Date; d <= SelectionEnd.Date; d = d.AddDays(1)) dates.Add(d);
                return dates.ToArray();
            }
            set
            {
                if (value == null || value.Length == 0) return;
                System.DateTime first = value[0], last = value[0];
                foreach (System.DateTime d in value) { if (d < first) first = d; if (d > last) last = d; }
                MaxSelectionCount = System.Math.Max(MaxSelectionCount, (int)(last.Date - first.Date).TotalDays + 1);
                SelectionRange = new System.Windows.Forms.SelectionRange(first.Date, last.Date);
            }
        }

        // The calendar's look, kept as set.
        public ScheduleFormatStyle DaysFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle DaysHeadersFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle HeadersFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle MonthBackgroundStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle SelectedFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle SelectedInactiveFormatStyle { get; } = new ScheduleFormatStyle();
        public ScheduleFormatStyle TrailingFormatStyle { get; } = new ScheduleFormatStyle();
        public bool FocusOnClick { get; set; }
        public System.Drawing.Color TodayRectColor { get; set; }
        public VisualStyle VisualStyle { get; set; }

        /// <summary>Whether dates with appointments are bold, as set.</summary>
        public BoldDatesMode BoldDatesMode { get; set; }

        /// <summary>The dates the calendar shades (holidays), as set.</summary>
        public WorkingHoursSchema WorkingHourSchema { get; } = new WorkingHoursSchema();

        /// <summary>The date under the mouse pointer (DateTime.MinValue where there is none).</summary>
        public System.DateTime GetDateAt()
        {
            HitTestInfo hit = HitTest(PointToClient(System.Windows.Forms.Cursor.Position));
            return hit.HitArea == HitArea.Date ? hit.Time : System.DateTime.MinValue;
        }
    }
}
