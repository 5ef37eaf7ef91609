// Stands in for DevExpress.XtraTab.XtraTabControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraTab
{
    public class XtraTabControl : System.Windows.Forms.TabControl
    {
        public event System.EventHandler<DevExpress.XtraTab.TabPageChangingEventArgs> SelectedPageChanging;

    }
}
