// Stand-in for Microsoft.Win32.TaskScheduler.DailyTrigger: fires every DaysInterval days from StartBoundary.
using System;
using System.Globalization;
using System.Xml.Linq;

namespace Microsoft.Win32.TaskScheduler
{
    public class DailyTrigger : Trigger
    {
        public DailyTrigger(short daysInterval = 1)
        {
            this.DaysInterval = daysInterval;
        }

        public short DaysInterval { get; set; }

        internal override bool FiresOn(DateTime day)
        {
            int interval = Math.Max((int)this.DaysInterval, 1);
            return (day - this.StartBoundary.Date).Days % interval == 0;
        }

        public override string ToString()
        {
            return this.AtTime() + (this.DaysInterval == 1 ? " every day" : " every " + this.DaysInterval + " days");
        }

        internal override void WriteTo(XElement element)
        {
            base.WriteTo(element);
            element.SetAttributeValue("daysInterval", this.DaysInterval);
        }

        internal override void ReadFrom(XElement element)
        {
            base.ReadFrom(element);
            this.DaysInterval = short.Parse((string)element.Attribute("daysInterval"), CultureInfo.InvariantCulture);
        }
    }
}
