// Stands in for DevExpress.XtraReports.UI.FormattingRule (outside code that can't be had): a rule that changes a control's look when its condition holds.
namespace DevExpress.XtraReports.UI
{
    public class FormattingRule : System.ComponentModel.Component
    {
        public string Name { get; set; }
        /// <summary>The rule's condition (empty until set).</summary>
        public string Condition { get; set; } = "";

        /// <summary>The look a control takes where the condition holds.</summary>
        public Formatting Formatting { get; } = new Formatting();
    }
}
