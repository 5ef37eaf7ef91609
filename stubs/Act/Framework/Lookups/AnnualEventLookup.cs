// Stand-in for Act.Framework.Lookups.AnnualEventLookup: the contacts whose annual event (a date field such as a
// birthday) falls, in any year, within a range of days (LookupManager.LookupAnnualEvent).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Lookups
{
    public class AnnualEventLookup
    {
        private readonly ActFramework framework;
        private readonly ICollection fields;
        private readonly System.DateTime start;
        private readonly System.DateTime end;

        internal AnnualEventLookup(ActFramework framework, ICollection fields, System.DateTime start, System.DateTime end)
        {
            this.framework = framework; this.fields = fields; this.start = start; this.end = end;
        }

        /// <summary>True when the day of this date, moved into a year of the range, lies in the range.</summary>
        private bool InRange(System.DateTime date)
        {
            for (int year = start.Year; year <= end.Year; year++)
            {
                if (date.Month == 2 && date.Day == 29 && !System.DateTime.IsLeapYear(year)) continue;
                System.DateTime day = new System.DateTime(year, date.Month, date.Day);
                if (day >= start.Date && day <= end) return true;
            }
            return false;
        }

        /// <summary>The contacts with a date in one of the fields whose anniversary falls in the range.</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            List<Act.Framework.Contacts.Contact> found = new List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in framework.Contacts.GetAll())
            {
                foreach (object f in fields)
                {
                    var field = f as Act.Framework.ComponentModel.DBFieldDescriptor;
                    if (field == null) continue;
                    object value = field.GetValue(c);
                    if (value is System.DateTime && InRange((System.DateTime)value)) { found.Add(c); break; }
                }
            }
            return new Act.Framework.Contacts.ContactList(found);
        }
    }
}
