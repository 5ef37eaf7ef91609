// Stands in for the collection of dates a Janus Schedule shows (Schedule.Dates), first date first.
using System;
using System.Collections.Generic;

namespace Janus.Windows.Schedule
{
    public class ScheduleDateCollection : List<DateTime>
    {
    }
}
