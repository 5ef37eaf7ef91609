// Stand-in for Act.Framework.Activities.ActivityTemplate: an activity being scheduled; Update() adds it
// to the database.
using System;
using System.Collections.Generic;

namespace Act.Framework.Activities
{
    public class ActivityTemplate
    {
        internal readonly Record Record;
        internal readonly ActFramework Framework;

        internal ActivityTemplate(ActFramework framework, Record record) { Framework = framework; Record = record; }

        internal ActivityType ActivityType { get { return new ActivityType(Record.Get<string>("TypeName", "")); } }

        public bool IsTimeless { get { return Record.Get("IsTimeless", false); } set { Record.Set("IsTimeless", value); } }
        public DateTime StartTime { get { return Record.Get("StartTime", DateTime.MinValue); } set { Record.Set("StartTime", value); } }
        public DateTime EndTime { get { return Record.Get("EndTime", DateTime.MinValue); } set { Record.Set("EndTime", value); } }
        public string Details { get { return Record.Get("Details", ""); } set { Record.Set("Details", value); } }
        public string Regarding { get { return Record.Get("Regarding", ""); } set { Record.Set("Regarding", value); } }
        public string Location { get { return Record.Get("Location", ""); } set { Record.Set("Location", value); } }
        public bool UseAllDayBanner { get { return Record.Get("UseAllDayBanner", false); } set { Record.Set("UseAllDayBanner", value); } }
        public bool IsAlarmed { get { return Record.Get("IsAlarmed", false); } set { Record.Set("IsAlarmed", value); } }

        public ActivityPriority Priority
        {
            get { return new ActivityPriority(Record.Get("Priority", "")); }
            set { Record.Set("Priority", value == null ? "" : value.Name); }
        }

        /// <summary>The contacts the activity is scheduled with.</summary>
        public ActivityContactCollection ActivityContacts
        {
            get
            {
                List<Act.Framework.Contacts.Contact> list = new List<Act.Framework.Contacts.Contact>();
                foreach (string id in Record.Get("ContactIDs", "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    Act.Framework.Contacts.Contact c = Framework.Contacts.Get(new Guid(id));
                    if (c != null) list.Add(c);
                }
                return new ActivityContactCollection(new Act.Framework.Contacts.ContactList(list));
            }
            set
            {
                List<string> ids = new List<string>();
                foreach (Act.Framework.Contacts.Contact c in value.Contacts) ids.Add(c.Record.ID.ToString());
                Record.Set("ContactIDs", string.Join(",", ids.ToArray()));
            }
        }

        /// <summary>The user whose calendar holds the activity.</summary>
        public Act.Framework.CalendarDelegates.CalendarDelegateGrantor Organizer
        {
            get { return Framework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(Record.Get("OrganizerID", Guid.Empty)); }
            set { Record.Set("OrganizerID", value == null ? Guid.Empty : value.AccessorId); }
        }

        /// <summary>Writes the activity to the database.</summary>
        public void Update() { Record.Update(); }
    }
}
