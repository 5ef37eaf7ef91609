// Stands in for Janus.Windows.Schedule.OwnerDrawnArea (outside code that can't be had): the areas of the
// schedule a DrawScheduleArea handler may draw, as flags.
namespace Janus.Windows.Schedule
{
    [System.Flags]
    public enum OwnerDrawnArea
    {
        None = 0,
        Background = 1,
        AllDayAreaHeader = 2,
        AllDayAreaHeaderSpecialDay = 4,
        AppointmentsAreaHeader = 8,
        AppointmentsAreaHeaderSpecialDay = 16,
        DayColumnHeader = 32,
        DayHeaderLabels = 64,
        Days = 128,
        MeetingIcon = 256,
        MonthColumnHeader = 512,
        OwnerHeader = 1024,
        ScheduleAppointment = 2048,
        TimeNavigator = 4096,
        TimeScale = 8192,
        TimeScaleHeader = 16384,
        TimeScaleHeaderSpecialDay = 32768,
        TimeScaleRuler = 65536,
        TimeScaleRulerSpecialDay = 131072,
        ViewNavigator = 262144,
        Calendar = 524288,
        Command = 1048576,
        HScrollBar = 2097152,
        VScrollBar = 4194304,
        Bottom = 8388608,
        All = 16777215,
        /// <summary>The appointments (the name other versions give ScheduleAppointment).</summary>
        Items = ScheduleAppointment
    }
}
