// Stands in for Janus.Windows.Schedule.Calendar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class Calendar : System.Windows.Forms.MonthCalendar
    {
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

        /// <summary>The date under the mouse pointer (DateTime.MinValue where there is none).</summary>
        public System.DateTime GetDateAt()
        {
            HitTestInfo hit = HitTest(PointToClient(System.Windows.Forms.Cursor.Position));
            return hit.HitArea == HitArea.Date ? hit.Time : System.DateTime.MinValue;
        }
    }
}
