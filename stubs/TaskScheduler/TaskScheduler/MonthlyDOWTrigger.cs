// Stand-in for Microsoft.Win32.TaskScheduler.MonthlyDOWTrigger: fires on the DaysOfWeek of the WeeksOfMonth
// (first to fourth seven days of the month, or its last seven) of the MonthsOfYear.
using System;
using System.Globalization;
using System.Xml.Linq;

namespace Microsoft.Win32.TaskScheduler
{
    public class MonthlyDOWTrigger : Trigger
    {
        public MonthlyDOWTrigger(DaysOfTheWeek daysOfWeek = DaysOfTheWeek.Sunday, MonthsOfTheYear monthsOfYear = MonthsOfTheYear.AllMonths, WhichWeek weeksOfMonth = WhichWeek.FirstWeek)
        {
            this.DaysOfWeek = daysOfWeek;
            this.MonthsOfYear = monthsOfYear;
            this.WeeksOfMonth = weeksOfMonth;
        }

        public DaysOfTheWeek DaysOfWeek { get; set; }

        public MonthsOfTheYear MonthsOfYear { get; set; }

        public WhichWeek WeeksOfMonth { get; set; }

        internal override bool FiresOn(DateTime day)
        {
            MonthsOfTheYear month = (MonthsOfTheYear)(1 << (day.Month - 1));
            DaysOfTheWeek weekday = (DaysOfTheWeek)(1 << (int)day.DayOfWeek);
            WhichWeek week = (WhichWeek)(1 << ((day.Day - 1) / 7));
            bool inWeek = (this.WeeksOfMonth & week) != 0
                || ((this.WeeksOfMonth & WhichWeek.LastWeek) != 0 && day.AddDays(7).Month != day.Month);
            return (this.MonthsOfYear & month) != 0 && (this.DaysOfWeek & weekday) != 0 && inWeek;
        }

        public override string ToString()
        {
            string months = this.MonthsOfYear == MonthsOfTheYear.AllMonths ? "every month" : this.MonthsOfYear.ToString();
            return this.AtTime() + " on " + this.WeeksOfMonth.ToString() + " " + this.DaysOfWeek.ToString() + " of " + months;
        }

        internal override void WriteTo(XElement element)
        {
            base.WriteTo(element);
            element.SetAttributeValue("days", (int)this.DaysOfWeek);
            element.SetAttributeValue("months", (int)this.MonthsOfYear);
            element.SetAttributeValue("weeks", (int)this.WeeksOfMonth);
        }

        internal override void ReadFrom(XElement element)
        {
            base.ReadFrom(element);
            this.DaysOfWeek = (DaysOfTheWeek)int.Parse((string)element.Attribute("days"), CultureInfo.InvariantCulture);
            this.MonthsOfYear = (MonthsOfTheYear)int.Parse((string)element.Attribute("months"), CultureInfo.InvariantCulture);
            this.WeeksOfMonth = (WhichWeek)int.Parse((string)element.Attribute("weeks"), CultureInfo.InvariantCulture);
        }
    }
}
