// Stands in for Act.Framework.Activities.ActivityContact (outside code that can't be had): a contact an activity is with (Key: the contact's ID).
namespace Act.Framework.Activities
{
    public class ActivityContact
    {
        private readonly Act.Framework.Contacts.Contact contact;

        public ActivityContact() { }

        internal ActivityContact(Act.Framework.Contacts.Contact contact) { this.contact = contact; }

        /// <summary>The contact's ID.</summary>
        public System.Guid Key { get { return contact == null ? System.Guid.Empty : contact.ID; } }

        public string DisplayName { get { return contact == null ? "" : contact.FullName; } }

        /// <summary>The contact's e-mail address (its Email column).</summary>
        public string EmailAddress { get { return contact == null ? "" : contact.Record.Get<string>("BUSINESS_EMAIL", ""); } }

        public string CompanyName { get { return contact == null ? "" : contact.Company; } }

        public Act.Framework.Contacts.ContactType ContactType { get { return contact == null ? default(Act.Framework.Contacts.ContactType) : contact.ContactType; } }
    }
}
