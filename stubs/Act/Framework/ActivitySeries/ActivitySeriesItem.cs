// Stand-in for Act.Framework.ActivitySeries.ActivitySeriesItem: one activity of a series template, placed by its offset
// from the anchor date the series is scheduled on.
namespace Act.Framework.ActivitySeries
{
    public class ActivitySeriesItem
    {
        public Act.Framework.Activities.ActivityType Type { get; set; }
        public string Regarding { get; set; } = "";
        /// <summary>How many periods after the anchor date the activity starts.</summary>
        public int AnchorOffset { get; set; }
        public AnchorOffsetPeriod AnchorOffsetPeriod { get; set; }
        /// <summary>Whether business days only are counted (weekends skipped).</summary>
        public bool IsNoWeekends { get; set; }
        /// <summary>The length of the activity in minutes.</summary>
        public int Duration { get; set; }
        public bool IsTimeless { get; set; }
        public bool IsAlarmed { get; set; }
        public int LeadMinutes { get; set; }
        public System.Drawing.Color BannerColor { get; set; }
        public Act.Framework.Activities.ActivityPriority Priority { get; set; }
        /// <summary>The calendar the activity goes on where the scheduler doesn't choose one.</summary>
        public Act.Framework.CalendarDelegates.CalendarDelegateGrantor Organizer { get; set; }
    }
}
