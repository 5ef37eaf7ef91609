// Stands in for Act.UI.Contacts.ContactPickerDialog (outside code that can't be had): ACT!'s dialog that picks
// contacts from a list, those given ticked at the start; OK gives the ticked ones (SelectedContacts).
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Act.Framework.Contacts;

namespace Act.UI.Contacts
{
    public class ContactPickerDialog : Form
    {
        private readonly CheckedListBox list = new CheckedListBox { Name = "contacts", Dock = DockStyle.Fill, CheckOnClick = true };
        private readonly Button ok = new Button { Name = "ok", Text = "OK", DialogResult = DialogResult.OK };
        private readonly List<Contact> contacts = new List<Contact>();

        public ContactPickerDialog(ActApplication app, ContactList contacts, ContactList selected)
        {
            Text = "Select Contacts";
            StartPosition = FormStartPosition.CenterParent;
            Button cancel = new Button { Name = "cancel", Text = "Cancel", DialogResult = DialogResult.Cancel };
            FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 36 };
            buttons.Controls.Add(cancel);
            buttons.Controls.Add(ok);
            Controls.Add(list);
            Controls.Add(buttons);
            AcceptButton = ok;
            CancelButton = cancel;
            HashSet<Guid> ticked = new HashSet<Guid>();
            if (selected != null) foreach (Contact c in selected) if (c != null) ticked.Add(c.ID);
            if (contacts != null)
                foreach (Contact c in contacts)
                {
                    this.contacts.Add(c);
                    list.Items.Add(c.FullName, ticked.Contains(c.ID));
                }
            list.ItemCheck += delegate { BeginInvoke((Action)Enable); };
            Enable();
        }

        /// <summary>The dialog over all the database's contacts, none ticked.</summary>
        public ContactPickerDialog(ActApplication app) : this(app, app.ActFramework.Contacts.GetContacts(null), null) { }

        /// <summary>Whether OK needs at least one contact ticked.</summary>
        public bool SelectedContactRequired
        {
            get { return required; }
            set { required = value; Enable(); }
        }
        private bool required;

        /// <summary>The contacts ticked, in the order of the list.</summary>
        public ContactList SelectedContacts
        {
            get
            {
                List<Contact> chosen = new List<Contact>();
                foreach (int i in list.CheckedIndices) chosen.Add(contacts[i]);
                return new ContactList(chosen);
            }
        }

        private void Enable() { ok.Enabled = !required || list.CheckedIndices.Count > 0; }
    }
}
