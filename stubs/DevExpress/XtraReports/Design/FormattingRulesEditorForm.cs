// Stands in for DevExpress.XtraReports.Design.FormattingRulesEditorForm (outside code that can't be had): the editor of the formatting rules of the controls selected in a design panel
namespace DevExpress.XtraReports.Design
{
    public class FormattingRulesEditorForm : System.Windows.Forms.Form
    {
        /// <summary>Shows the selected controls (their formatting rules among their properties) in a property grid.</summary>
        public FormattingRulesEditorForm(DevExpress.XtraReports.UserDesigner.XRDesignPanel panel, System.IServiceProvider serviceProvider)
        {
            Text = "Formatting Rules";
            Width = 420;
            Height = 420;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            Controls.Add(new System.Windows.Forms.PropertyGrid { Dock = System.Windows.Forms.DockStyle.Fill, SelectedObjects = panel.GetSelectedComponents() });
        }
    }
}
