// Stands in for Janus.Windows.Schedule.SchedulePrintDocument (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Schedule
{
    public class SchedulePrintDocument : System.Drawing.Printing.PrintDocument
    {
        /// <summary>The schedule printed.</summary>
        public Schedule Schedule { get; set; }

        public System.Drawing.Font HeaderFont { get; set; }
        public System.Drawing.Font FooterFont { get; set; }
        public System.Drawing.Font DateHeadingsFont { get; set; }
        public System.Drawing.Font MonthFont { get; set; }
        public System.Drawing.Font WeekFont { get; set; }
        public System.Drawing.Font DayFont { get; set; }

        public bool CompressWeekEnds { get; set; }
        public bool GrayShading { get; set; }
        public bool ShowDateHeader { get; set; } = true;

        /// <summary>The hours of the day printed in day and work-week views.</summary>
        public System.TimeSpan StartTime { get; set; } = System.TimeSpan.FromHours(8);
        public System.TimeSpan EndTime { get; set; } = System.TimeSpan.FromHours(18);

        public LayoutPages LayoutPages { get; set; }
        public DayViewPrintMode DayViewPrintMode { get; set; }

        public string HeaderLeft { get; set; }
        public string HeaderCenter { get; set; }
        public string HeaderRight { get; set; }
        public string FooterLeft { get; set; }
        public string FooterCenter { get; set; }
        public string FooterRight { get; set; }
    }
}
