// Stand-in for Act.UI.UIContactManager: shows the contact views.
namespace Act.UI
{
    public class UIContactManager
    {
        private readonly ActApplication app;

        internal UIContactManager(ActApplication app) { this.app = app; }

        public void ShowDetailView() { app.ShowView("Act.UI.IContactDetailView"); }
        public void ShowListView() { app.ShowView("Act.UI.IContactListView"); }

        /// <summary>Makes all contacts the current lookup and shows them.</summary>
        public void ShowAllContacts() { app.SetContactLookup(null); }

        /// <summary>Makes the contact the current one and shows it in the contact detail view.</summary>
        public void ShowContact(Act.Framework.Contacts.Contact contact)
        {
            app.ApplicationState.CurrentContact = contact;
            ShowDetailView();
        }

        /// <summary>A new contact, shown in the contact detail view.</summary>
        public void CreateContact() { ShowContact(app.ActFramework.Contacts.CreateContact()); }

        /// <summary>A copy of the contact's fields as a new contact, written and shown (the current contact
        /// is the one the copy replaces on screen).</summary>
        public void DuplicateContact(Act.Framework.Contacts.Contact contact, Act.Framework.Contacts.Contact current)
        {
            if (contact == null) throw new System.ArgumentNullException("contact");
            ShowContact(new Act.Framework.Contacts.Contact(contact.CopyRecord()));
        }
    }
}
