// Stands in for the Janus GridEX composite-columns dialog: the table's columns with check boxes;
// OK keeps the checked ones in Columns.
using System.Collections.Generic;
using System.Windows.Forms;

namespace Janus.Windows.GridEX.Design
{
    public class CompositeColumnsDialog : Form
    {
        private readonly CheckedListBox list = new CheckedListBox();

        public CompositeColumnsDialog()
        {
            Text = "Composite Columns";
            list.Dock = DockStyle.Fill;
            Button ok = new Button();
            ok.Text = "OK";
            ok.Dock = DockStyle.Bottom;
            ok.DialogResult = DialogResult.OK;
            Controls.Add(list);
            Controls.Add(ok);
            AcceptButton = ok;
        }

        public GridEXTable Table { get; set; }

        public GridEXColumn[] Columns { get; set; }

        protected override void OnLoad(System.EventArgs e)
        {
            base.OnLoad(e);
            if (Table != null)
                foreach (GridEXColumn column in Table.Columns)
                    list.Items.Add(new GridEXValueListItem(column, CompositeColumnsChooser.GetName(column.Index, column)),
                        Columns != null && System.Array.IndexOf(Columns, column) >= 0);
        }

        protected override void OnClosed(System.EventArgs e)
        {
            if (DialogResult == DialogResult.OK)
            {
                List<GridEXColumn> chosen = new List<GridEXColumn>();
                foreach (GridEXValueListItem item in list.CheckedItems)
                    chosen.Add((GridEXColumn)item.Value);
                Columns = chosen.Count == 0 ? null : chosen.ToArray();
            }
            base.OnClosed(e);
        }
    }
}
