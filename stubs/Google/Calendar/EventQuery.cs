// Stand-in for Google.GData.Calendar.EventQuery: the feed address and the date range of the events asked for.
using System;

namespace Google.GData.Calendar
{
    public class EventQuery
    {
        /// <summary>The calendar feed's address.</summary>
        public Uri Uri { get; set; }

        /// <summary>Events that end after this time (start-min).</summary>
        public DateTime StartTime { get; set; }

        /// <summary>Events that start before this time (start-max).</summary>
        public DateTime EndTime { get; set; }
    }
}
