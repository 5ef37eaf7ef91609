// Stand-in for Microsoft.Win32.TaskScheduler.MonthlyTrigger: fires on the DaysOfMonth of the MonthsOfYear.
using System;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;

namespace Microsoft.Win32.TaskScheduler
{
    public class MonthlyTrigger : Trigger
    {
        public MonthlyTrigger(int dayOfMonth = 1, MonthsOfTheYear monthsOfYear = MonthsOfTheYear.AllMonths)
        {
            this.DaysOfMonth = new int[] { dayOfMonth };
            this.MonthsOfYear = monthsOfYear;
        }

        public int[] DaysOfMonth { get; set; }

        public MonthsOfTheYear MonthsOfYear { get; set; }

        internal override bool FiresOn(DateTime day)
        {
            MonthsOfTheYear month = (MonthsOfTheYear)(1 << (day.Month - 1));
            return (this.MonthsOfYear & month) != 0 && this.DaysOfMonth != null && this.DaysOfMonth.Contains(day.Day);
        }

        public override string ToString()
        {
            string days = this.DaysOfMonth == null ? string.Empty : string.Join(", ", this.DaysOfMonth);
            string months = this.MonthsOfYear == MonthsOfTheYear.AllMonths ? "every month" : this.MonthsOfYear.ToString();
            return this.AtTime() + " on day " + days + " of " + months;
        }

        internal override void WriteTo(XElement element)
        {
            base.WriteTo(element);
            element.SetAttributeValue("days", string.Join(" ", this.DaysOfMonth ?? new int[0]));
            element.SetAttributeValue("months", (int)this.MonthsOfYear);
        }

        internal override void ReadFrom(XElement element)
        {
            base.ReadFrom(element);
            this.DaysOfMonth = ((string)element.Attribute("days")).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(d => int.Parse(d, CultureInfo.InvariantCulture)).ToArray();
            this.MonthsOfYear = (MonthsOfTheYear)int.Parse((string)element.Attribute("months"), CultureInfo.InvariantCulture);
        }
    }
}
