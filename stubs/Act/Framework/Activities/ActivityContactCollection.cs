// Stand-in for Act.Framework.Activities.ActivityContactCollection: the contacts of an activity.
namespace Act.Framework.Activities
{
    public class ActivityContactCollection : System.Collections.Generic.IEnumerable<ActivityContact>
    {
        /// <summary>The activity's contacts, in order.</summary>
        public System.Collections.Generic.IEnumerator<ActivityContact> GetEnumerator()
        {
            foreach (Act.Framework.Contacts.Contact c in Contacts)
                yield return new ActivityContact(c);
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }

        internal readonly Act.Framework.Contacts.ContactList Contacts;

        public ActivityContactCollection(Act.Framework.Contacts.ContactList contacts) { Contacts = contacts; }

        public int Count { get { return Contacts.Count; } }
    }
}
