// Stands in for DevExpress.XtraReports.UI.XRControlScripts (outside code that can't be had): the names of a control's script event handlers.
namespace DevExpress.XtraReports.UI
{
    public class XRControlScripts
    {
        public string OnBeforePrint { get; set; }
        public string OnAfterPrint { get; set; }
    }
}
