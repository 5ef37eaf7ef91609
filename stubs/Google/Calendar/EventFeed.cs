// Stand-in for Google.GData.Calendar.EventFeed: one page of a calendar's events and the address of the next page.
using System.Collections.Generic;

namespace Google.GData.Calendar
{
    public class EventFeed
    {
        public List<EventEntry> Entries { get; } = new List<EventEntry>();

        /// <summary>The next page's address, or null on the last page.</summary>
        public string NextChunk { get; set; }
    }
}
