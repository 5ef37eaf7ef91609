// Stand-in for Google.GData.Extensions.When: the start and end of an event (gd:when).
using System;

namespace Google.GData.Extensions
{
    public class When
    {
        public DateTime StartTime { get; set; }

        public DateTime EndTime { get; set; }
    }
}
