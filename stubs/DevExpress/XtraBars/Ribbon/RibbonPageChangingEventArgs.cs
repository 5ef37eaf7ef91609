// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs (outside code that can't be had): the ribbon page about to be selected.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageChangingEventArgs : System.ComponentModel.CancelEventArgs
    {
        public RibbonPage Page { get; set; }
    }
}
