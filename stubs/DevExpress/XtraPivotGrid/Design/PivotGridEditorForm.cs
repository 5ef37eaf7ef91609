// Stands in for DevExpress.XtraPivotGrid.Design.PivotGridEditorForm (outside code that can't be had): the designer
// dialog of a pivot grid. It lists the grid's fields; the area of each can be chosen; OK applies them.
using System.Windows.Forms;

namespace DevExpress.XtraPivotGrid.Design
{
    public class PivotGridEditorForm : Form
    {
        private PivotGridControl pivot;
        private readonly DataGridView grid = new DataGridView();

        public PivotGridEditorForm()
        {
            Text = "Pivot Grid Designer";
            grid.Dock = DockStyle.Fill;
            grid.AllowUserToAddRows = false;
            grid.Columns.Add(new DataGridViewTextBoxColumn { Name = "Field", HeaderText = "Field", ReadOnly = true });
            var area = new DataGridViewComboBoxColumn { Name = "Area", HeaderText = "Area" };
            foreach (string a in System.Enum.GetNames(typeof(PivotArea))) area.Items.Add(a);
            grid.Columns.Add(area);
            var ok = new Button { Text = "OK", Name = "OK", Dock = DockStyle.Bottom, DialogResult = DialogResult.OK };
            ok.Click += delegate { Apply(); };
            Controls.Add(grid);
            Controls.Add(ok);
            AcceptButton = ok;
        }

        /// <summary>The pivot grid whose fields the dialog edits.</summary>
        public void InitEditingObject(object editingObject)
        {
            pivot = editingObject as PivotGridControl;
            grid.Rows.Clear();
            if (pivot == null) return;
            foreach (PivotGridField f in pivot.Fields) grid.Rows.Add(f.FieldName, f.Area.ToString());
        }

        private void Apply()
        {
            if (pivot == null) return;
            foreach (DataGridViewRow r in grid.Rows)
            {
                PivotGridField f = pivot.Fields[(string)r.Cells[0].Value];
                if (f != null && r.Cells[1].Value != null) f.Area = (PivotArea)System.Enum.Parse(typeof(PivotArea), (string)r.Cells[1].Value);
            }
        }
    }
}
