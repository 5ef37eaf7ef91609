// Stands in for Act.UI.Companies.CompanyLinkDialog (outside code that can't be had): ACT!'s dialog that picks the
// company a record is linked to from the database's companies, the one given selected at the start; OK gives the
// one picked (SelectedCompany).
using System.Windows.Forms;
using Act.Framework.Companies;

namespace Act.UI.Companies
{
    public class CompanyLinkDialog : Form
    {
        private readonly ListBox list = new ListBox { Name = "companies", Dock = DockStyle.Fill };

        public CompanyLinkDialog(Act.Framework.ActFramework framework)
        {
            Text = "Link to Company";
            StartPosition = FormStartPosition.CenterParent;
            Button ok = new Button { Name = "ok", Text = "OK", DialogResult = DialogResult.OK };
            Button cancel = new Button { Name = "cancel", Text = "Cancel", DialogResult = DialogResult.Cancel };
            FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 36 };
            buttons.Controls.Add(cancel);
            buttons.Controls.Add(ok);
            Controls.Add(list);
            Controls.Add(buttons);
            AcceptButton = ok;
            CancelButton = cancel;
            foreach (Company c in framework.Companies.GetCompanies()) list.Items.Add(c);
        }

        /// <summary>The company picked; setting it selects that company in the list (none for null or one not listed).</summary>
        public Company SelectedCompany
        {
            get { return list.SelectedItem as Company; }
            set
            {
                list.SelectedIndex = -1;
                if (value == null) return;
                for (int i = 0; i < list.Items.Count; i++)
                    if (((Company)list.Items[i]).ID == value.ID) { list.SelectedIndex = i; return; }
            }
        }
    }
}
