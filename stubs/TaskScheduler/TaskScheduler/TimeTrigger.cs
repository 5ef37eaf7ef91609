// Stand-in for Microsoft.Win32.TaskScheduler.TimeTrigger: fires once, at StartBoundary.
using System;
using System.Globalization;

namespace Microsoft.Win32.TaskScheduler
{
    public class TimeTrigger : Trigger
    {
        internal override bool FiresOn(DateTime day)
        {
            return day == this.StartBoundary.Date;
        }

        public override string ToString()
        {
            return this.AtTime() + " on " + this.StartBoundary.ToString("d", CultureInfo.CurrentCulture);
        }
    }
}
