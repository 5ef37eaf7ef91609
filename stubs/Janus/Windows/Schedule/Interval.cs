// Stands in for Janus.Windows.Schedule.Interval (outside code that can't be had): the length of a row of the day view.
namespace Janus.Windows.Schedule
{
    public enum Interval
    {
        FiveMinutes,
        TenMinutes,
        FifteenMinutes,
        TwentyMinutes,
        ThirtyMinutes,
        SixtyMinutes,
        Hour,
        Minutes5,
        Minutes10,
        Minutes15,
        Minutes20,
        Minutes30,
        Minute5 = FiveMinutes,
        Minute10 = TenMinutes,
        Minute15 = FifteenMinutes,
        Minute20 = TwentyMinutes,
        Minute30 = ThirtyMinutes,
        Minute60 = SixtyMinutes,
        quarterHour = FifteenMinutes,
        halfHour = ThirtyMinutes,
        oneHour = SixtyMinutes,
        threeHours = 100,
        days = 101
    }
}
