// Stands in for DevExpress.XtraReports.UI.FormattingRuleSheet (outside code that can't be had): a report's formatting rules.
namespace DevExpress.XtraReports.UI
{
    public class FormattingRuleSheet : System.Collections.ObjectModel.Collection<FormattingRule>
    {
        public void AddRange(FormattingRule[] rules) { foreach (var r in rules) Add(r); }
    }
}
