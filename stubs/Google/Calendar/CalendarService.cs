// Stand-in for Google.GData.Calendar.CalendarService: reads a calendar's Atom event feed over HTTP, asking for the
// query's date range (start-min, start-max), and returns its entries with their titles, authors and times
// (gd:when) and the address of the next page (the feed's "next" link).
using System;
using System.Globalization;
using System.Net;
using System.Xml.Linq;

namespace Google.GData.Calendar
{
    public class CalendarService
    {
        private static readonly XNamespace Atom = "http://www.w3.org/2005/Atom";
        private static readonly XNamespace Gd = "http://schemas.google.com/g/2005";

        public CalendarService(string applicationName)
        {
            ApplicationName = applicationName;
        }

        /// <summary>The name the service sends as its user agent.</summary>
        public string ApplicationName { get; private set; }

        public EventFeed Query(EventQuery query)
        {
            string address = query.Uri.ToString();
            if (query.StartTime != DateTime.MinValue || query.EndTime != DateTime.MinValue)
            {
                address += (address.Contains("?") ? "&" : "?")
                    + "start-min=" + Uri.EscapeDataString(query.StartTime.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture))
                    + "&start-max=" + Uri.EscapeDataString(query.EndTime.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture));
            }
            string text;
            using (WebClient client = new WebClient())
            {
                client.Headers[HttpRequestHeader.UserAgent] = ApplicationName;
                client.Encoding = System.Text.Encoding.UTF8;
                text = client.DownloadString(address);
            }
            return Parse(XDocument.Parse(text));
        }

        /// <summary>The feed's entries and its "next" link.</summary>
        internal static EventFeed Parse(XDocument document)
        {
            EventFeed feed = new EventFeed();
            XElement root = document.Root;
            foreach (XElement link in root.Elements(Atom + "link"))
                if ((string)link.Attribute("rel") == "next") feed.NextChunk = (string)link.Attribute("href");
            foreach (XElement item in root.Elements(Atom + "entry"))
            {
                EventEntry entry = new EventEntry();
                entry.Title.Text = (string)item.Element(Atom + "title") ?? string.Empty;
                foreach (XElement author in item.Elements(Atom + "author"))
                {
                    Client.AtomPerson person = new Client.AtomPerson();
                    person.Name = (string)author.Element(Atom + "name") ?? string.Empty;
                    entry.Authors.Add(person);
                }
                foreach (XElement when in item.Elements(Gd + "when"))
                {
                    Extensions.When time = new Extensions.When();
                    time.StartTime = ReadTime((string)when.Attribute("startTime"));
                    time.EndTime = ReadTime((string)when.Attribute("endTime") ?? (string)when.Attribute("startTime"));
                    entry.Times.Add(time);
                }
                feed.Entries.Add(entry);
            }
            return feed;
        }

        private static DateTime ReadTime(string value)
        {
            if (string.IsNullOrEmpty(value)) return DateTime.MinValue;
            return DateTime.Parse(value, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal | DateTimeStyles.AssumeUniversal).ToLocalTime();
        }
    }
}
