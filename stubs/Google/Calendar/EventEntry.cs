// Stand-in for Google.GData.Calendar.EventEntry: one event of a calendar feed: its title, authors and times.
using System.Collections.Generic;

namespace Google.GData.Calendar
{
    public class EventEntry
    {
        public Client.AtomTextConstruct Title { get; } = new Client.AtomTextConstruct();

        public List<Client.AtomPerson> Authors { get; } = new List<Client.AtomPerson>();

        public List<Extensions.When> Times { get; } = new List<Extensions.When>();
    }
}
