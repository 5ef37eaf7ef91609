// Stand-in for Microsoft.Win32.TaskScheduler.WhichWeek: weeks of a month as flags (the service's values).
using System;

namespace Microsoft.Win32.TaskScheduler
{
    [Flags]
    public enum WhichWeek : short
    {
        FirstWeek = 1,
        SecondWeek = 2,
        ThirdWeek = 4,
        FourthWeek = 8,
        LastWeek = 16
    }
}
