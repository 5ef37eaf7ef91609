// Stand-in for Act.Framework.Activities.ActivityContactCollection: the contacts of an activity.
namespace Act.Framework.Activities
{
    public class ActivityContactCollection
    {
        internal readonly Act.Framework.Contacts.ContactList Contacts;

        public ActivityContactCollection(Act.Framework.Contacts.ContactList contacts) { Contacts = contacts; }

        public int Count { get { return Contacts.Count; } }
    }
}
