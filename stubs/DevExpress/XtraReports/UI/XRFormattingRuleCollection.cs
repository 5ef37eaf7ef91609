// Stands in for DevExpress.XtraReports.UI.XRFormattingRuleCollection (outside code that can't be had): the formatting rules of a report control.
namespace DevExpress.XtraReports.UI
{
    public class XRFormattingRuleCollection : System.Collections.ObjectModel.Collection<FormattingRule>
    {
        public void AddRange(FormattingRule[] rules) { foreach (var r in rules) Add(r); }
    }
}
