// Stands in for Janus.Windows.Schedule.CalendarSelectionStyle (outside code that can't be had): what a click on
// the calendar selects.
namespace Janus.Windows.Schedule
{
    public enum CalendarSelectionStyle
    {
        SingleDate,
        Date,
        Day,
        MultipleDays,
        MultipleWeeks,
        MultiWeekOrMonth,
        WorkWeek,
        DateRange,
        Interval,
        Schedule,
        AllowArbitrarySelection,
        AllowPartialDateRangeSelection
    }
}
