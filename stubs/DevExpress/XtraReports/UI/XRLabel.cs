// Stands in for DevExpress.XtraReports.UI.XRLabel (outside code that can't be had): a text label of a report.
namespace DevExpress.XtraReports.UI
{
    public class XRLabel : XRControl
    {
        /// <summary>Whether the text may take several lines.</summary>
        public bool Multiline { get; set; }
    }
}
