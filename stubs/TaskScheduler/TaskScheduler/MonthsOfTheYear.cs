// Stand-in for Microsoft.Win32.TaskScheduler.MonthsOfTheYear: months as flags (the service's values).
using System;

namespace Microsoft.Win32.TaskScheduler
{
    [Flags]
    public enum MonthsOfTheYear : short
    {
        January = 1,
        February = 2,
        March = 4,
        April = 8,
        May = 16,
        June = 32,
        July = 64,
        August = 128,
        September = 256,
        October = 512,
        November = 1024,
        December = 2048,
        AllMonths = 4095
    }
}
