// Stands in for Act.Framework.Lookups.SelectedContactQuery (outside code that can't be had): a contact lookup made of
// the contacts chosen in a list.
namespace Act.Framework.Lookups
{
    public class SelectedContactQuery
    {
        public SelectedContactQuery(Act.Framework.Contacts.ContactList contacts) { Contacts = contacts; }

        /// <summary>The contacts chosen.</summary>
        public Act.Framework.Contacts.ContactList Contacts { get; private set; }
    }
}
