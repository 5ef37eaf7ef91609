// Stands in for Act.UI.UIHistoryManager (outside code that can't be had): the host's history commands. RecordHistory
// asks for the history's type and regarding text and writes it as a history of the current contact.
using System;
using System.Windows.Forms;

namespace Act.UI
{
    public class UIHistoryManager
    {
        private readonly ActApplication app;

        internal UIHistoryManager(ActApplication app) { this.app = app; }

        /// <summary>The Record History window: a history of the type picked and the regarding typed is written
        /// (OK) for the current contact, timed now; without a current contact nothing is asked.</summary>
        public void RecordHistory()
        {
            Act.Framework.Contacts.Contact contact = app.ApplicationState.CurrentContact;
            if (contact == null) return;
            Act.Framework.Histories.HistoryType type;
            string regarding;
            if (!Ask(contact.FullName, out type, out regarding)) return;
            DateTime now = DateTime.Now;
            app.ActFramework.Histories.CreateHistory(contact, Guid.Empty, type, false, now, now, regarding, string.Empty).Update();
        }

        /// <summary>The Record History window for the company: the history (OK) is written for the company, timed now.</summary>
        public void RecordCompanyHistory(Act.Framework.Companies.Company company)
        {
            if (company == null) return;
            Act.Framework.Histories.HistoryType type;
            string regarding;
            if (!Ask(company.Name, out type, out regarding)) return;
            DateTime now = DateTime.Now;
            app.ActFramework.Histories.CreateHistory(null, null, app.ActFramework.Companies.GetCompanyAsCompanyList(company), null, type,
                false, now, now, regarding, string.Empty, null).Update();
        }

        /// <summary>The Record History window for the group: the history (OK) is written for the group, timed now.</summary>
        public void RecordGroupHistory(Act.Framework.Groups.Group group)
        {
            if (group == null) return;
            Act.Framework.Histories.HistoryType type;
            string regarding;
            if (!Ask(group.Name, out type, out regarding)) return;
            DateTime now = DateTime.Now;
            app.ActFramework.Histories.CreateHistory(null, new Act.Framework.Groups.GroupList(new[] { group }), null, null, type,
                false, now, now, regarding, string.Empty, null).Update();
        }

        // The window: the history's type and regarding text for the record named; false unless OK with a type.
        private bool Ask(string recordName, out Act.Framework.Histories.HistoryType historyType, out string regardingText)
        {
            historyType = null;
            regardingText = null;
            using (Form dialog = new Form())
            {
                ComboBox type = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Dock = DockStyle.Top };
                foreach (Act.Framework.Histories.HistoryType t in app.ActFramework.Histories.GetHistoryTypes()) type.Items.Add(t);
                if (type.Items.Count > 0) type.SelectedIndex = 0;
                TextBox regarding = new TextBox { Dock = DockStyle.Fill, Multiline = true };
                Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
                dialog.Text = "Record History - " + recordName;
                dialog.ClientSize = new System.Drawing.Size(360, 160);
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.Controls.Add(regarding);
                dialog.Controls.Add(type);
                dialog.Controls.Add(ok);
                dialog.AcceptButton = ok;
                if (dialog.ShowDialog(app) != DialogResult.OK || type.SelectedItem == null) return false;
                historyType = (Act.Framework.Histories.HistoryType)type.SelectedItem;
                regardingText = regarding.Text;
                return true;
            }
        }
    }
}
