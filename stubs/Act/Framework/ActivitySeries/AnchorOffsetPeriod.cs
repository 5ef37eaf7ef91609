// Stand-in for Act.Framework.ActivitySeries.AnchorOffsetPeriod: the unit of an activity series item's offset from the series' anchor date.
namespace Act.Framework.ActivitySeries
{
    public enum AnchorOffsetPeriod
    {
        Day,
        Week,
        Month
    }
}
