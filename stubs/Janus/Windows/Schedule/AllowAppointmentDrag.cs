// Stands in for Janus.Windows.Schedule.AllowAppointmentDrag: whether appointments can be dragged.
namespace Janus.Windows.Schedule
{
    [System.Flags]
    public enum AllowAppointmentDrag { None = 0, AllowOccurrenceDrag = 1, AllowSeriesDrag = 2, AllowCopy = 4, All = 7, Default = 7 }
}
