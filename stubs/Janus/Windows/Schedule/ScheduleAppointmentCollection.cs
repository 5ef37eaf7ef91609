// Stands in for Janus.Windows.Schedule.ScheduleAppointmentCollection: the appointments a Schedule holds.
using System.Collections.Generic;

namespace Janus.Windows.Schedule
{
    public class ScheduleAppointmentCollection : List<ScheduleAppointment>
    {
    }
}
