// Stands in for DevExpress.XtraReports.Design.FormattingRuleSheetEditorForm (outside code that can't be had): the editor of a report formatting rule sheet
namespace DevExpress.XtraReports.Design
{
    public class FormattingRuleSheetEditorForm : System.Windows.Forms.Form
    {
        /// <summary>Lists the report's formatting rules, each editable in a property grid.</summary>
        public FormattingRuleSheetEditorForm(DevExpress.XtraReports.UI.XtraReport report, System.IServiceProvider serviceProvider)
        {
            Text = "Formatting Rule Sheet";
            Width = 520;
            Height = 420;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            var grid = new System.Windows.Forms.PropertyGrid { Dock = System.Windows.Forms.DockStyle.Fill };
            var list = new System.Windows.Forms.ListBox { Dock = System.Windows.Forms.DockStyle.Left, Width = 180, DisplayMember = "Name" };
            foreach (DevExpress.XtraReports.UI.FormattingRule rule in report.FormattingRuleSheet) list.Items.Add(rule);
            list.SelectedIndexChanged += (s, e) => grid.SelectedObject = list.SelectedItem;
            Controls.Add(grid);
            Controls.Add(list);
        }
    }
}
