// Stands in for DevExpress.XtraReports.UI.XRRichText (outside code that can't be had): a report control that shows rich text.
namespace DevExpress.XtraReports.UI
{
    public class XRRichText : XRLabel
    {
        public string Rtf { get; set; }
    }
}
