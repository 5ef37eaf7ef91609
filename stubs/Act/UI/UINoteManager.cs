// Stands in for Act.UI.UINoteManager (outside code that can't be had): the host's note commands. InsertNote asks
// for the note's text and writes it as a note of the current contact.
using System;
using System.Windows.Forms;

namespace Act.UI
{
    public class UINoteManager
    {
        private readonly ActApplication app;

        internal UINoteManager(ActApplication app) { this.app = app; }

        /// <summary>The Insert Note window: the text typed is written (OK) as a note of the current contact,
        /// dated now; without a current contact nothing is asked. True where a note was written.</summary>
        public bool InsertNote()
        {
            Act.Framework.Contacts.Contact contact = app.ApplicationState.CurrentContact;
            if (contact == null) return false;
            using (Form dialog = new Form())
            {
                TextBox text = new TextBox { Multiline = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Vertical };
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
                dialog.Text = "Insert Note - " + contact.FullName;
                dialog.ClientSize = new System.Drawing.Size(360, 200);
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.Controls.Add(text);
                dialog.Controls.Add(ok);
                dialog.AcceptButton = ok;
                if (dialog.ShowDialog(app) != DialogResult.OK || text.Text.Trim().Length == 0) return false;
                app.ActFramework.Notes.CreateNote(null, text.Text, DateTime.Now, false, contact).Update();
                return true;
            }
        }

        /// <summary>The Insert Note window for the contacts given: the text typed is written (OK) as one note of
        /// all of them, dated now.</summary>
        public void InsertNote(Act.Framework.Contacts.ContactList contacts)
        {
            if (contacts == null || contacts.Count == 0) { InsertNote(); return; }
            string note = AskNoteText("Insert Note");
            if (note == null) return;
            Act.Framework.ActFramework framework = app.ActFramework;
            Guid user = framework.CurrentUser == null ? Guid.Empty : framework.CurrentUser.ContactID;
            framework.Notes.CreateNote(null, note, DateTime.Now, false, contacts, null, null, null, user, user);
        }

        /// <summary>Asks for a note's text; null when cancelled or empty.</summary>
        private string AskNoteText(string title)
        {
            using (Form dialog = new Form())
            {
                TextBox text = new TextBox { Multiline = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Vertical };
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
                dialog.Text = title;
                dialog.ClientSize = new System.Drawing.Size(360, 200);
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.Controls.Add(text);
                dialog.Controls.Add(ok);
                dialog.AcceptButton = ok;
                if (dialog.ShowDialog(app) != DialogResult.OK || text.Text.Trim().Length == 0) return null;
                return text.Text;
            }
        }
    }
}
