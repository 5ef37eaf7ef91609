// Stands in for DevExpress.XtraEditors.XtraScrollableControl (outside code that can't be had): a container that scrolls its controls.
namespace DevExpress.XtraEditors
{
    public class XtraScrollableControl : System.Windows.Forms.ScrollableControl
    {
        public XtraScrollableControl() { AutoScroll = true; }
    }
}
