// Stand-in for Microsoft.Win32.TaskScheduler.WeeklyTrigger: fires on the DaysOfWeek of every week from
// StartBoundary.
using System;
using System.Globalization;
using System.Xml.Linq;

namespace Microsoft.Win32.TaskScheduler
{
    public class WeeklyTrigger : Trigger
    {
        public WeeklyTrigger(DaysOfTheWeek daysOfWeek = DaysOfTheWeek.Sunday)
        {
            this.DaysOfWeek = daysOfWeek;
        }

        public DaysOfTheWeek DaysOfWeek { get; set; }

        internal override bool FiresOn(DateTime day)
        {
            DaysOfTheWeek flag = (DaysOfTheWeek)(1 << (int)day.DayOfWeek);
            return (this.DaysOfWeek & flag) != 0;
        }

        public override string ToString()
        {
            return this.AtTime() + " every " + this.DaysOfWeek.ToString() + " of every week";
        }

        internal override void WriteTo(XElement element)
        {
            base.WriteTo(element);
            element.SetAttributeValue("days", (int)this.DaysOfWeek);
        }

        internal override void ReadFrom(XElement element)
        {
            base.ReadFrom(element);
            this.DaysOfWeek = (DaysOfTheWeek)int.Parse((string)element.Attribute("days"), CultureInfo.InvariantCulture);
        }
    }
}
