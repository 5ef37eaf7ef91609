// Stand-in for Microsoft.Win32.TaskScheduler.Trigger: the base of a task's triggers: StartBoundary (the first
// day and the time of day it fires at), Enabled, its description (ToString); it also tells when it is next due
// and keeps itself in the store's XML.
using System;
using System.Globalization;
using System.Xml.Linq;

namespace Microsoft.Win32.TaskScheduler
{
    public abstract class Trigger
    {
        private bool enabled = true;

        public DateTime StartBoundary { get; set; }

        public bool Enabled
        {
            get { return this.enabled; }
            set { this.enabled = value; }
        }

        /// <summary>True when the trigger fires on that day (at StartBoundary's time of day).</summary>
        internal abstract bool FiresOn(DateTime day);

        /// <summary>The first time after the given one the trigger is due, or DateTime.MinValue if it never is
        /// (disabled, or no day matches within the next eight years).</summary>
        internal virtual DateTime NextAfter(DateTime after)
        {
            if (!this.Enabled)
            {
                return DateTime.MinValue;
            }
            DateTime day = after.Date < this.StartBoundary.Date ? this.StartBoundary.Date : after.Date;
            for (int i = 0; i < 366 * 8; i++, day = day.AddDays(1))
            {
                DateTime due = day + this.StartBoundary.TimeOfDay;
                if (due > after && due >= this.StartBoundary && this.FiresOn(day))
                {
                    return due;
                }
            }
            return DateTime.MinValue;
        }

        /// <summary>"At 2:00 AM", the time of day the description starts with.</summary>
        protected string AtTime()
        {
            return "At " + this.StartBoundary.ToString("t", CultureInfo.CurrentCulture);
        }

        internal virtual void WriteTo(XElement element)
        {
            element.SetAttributeValue("start", this.StartBoundary.ToString("s", CultureInfo.InvariantCulture));
            element.SetAttributeValue("enabled", this.Enabled);
        }

        internal virtual void ReadFrom(XElement element)
        {
            this.StartBoundary = DateTime.ParseExact((string)element.Attribute("start"), "s", CultureInfo.InvariantCulture);
            this.Enabled = (bool)element.Attribute("enabled");
        }

        /// <summary>A trigger read back from the store, by its element's name (the type's name).</summary>
        internal static Trigger Read(XElement element)
        {
            Trigger trigger;
            switch (element.Name.LocalName)
            {
                case "DailyTrigger": trigger = new DailyTrigger(); break;
                case "WeeklyTrigger": trigger = new WeeklyTrigger(); break;
                case "MonthlyTrigger": trigger = new MonthlyTrigger(); break;
                case "MonthlyDOWTrigger": trigger = new MonthlyDOWTrigger(); break;
                case "TimeTrigger": trigger = new TimeTrigger(); break;
                default: throw new FormatException("Unknown trigger '" + element.Name.LocalName + "' in the task store.");
            }
            trigger.ReadFrom(element);
            return trigger;
        }
    }
}
