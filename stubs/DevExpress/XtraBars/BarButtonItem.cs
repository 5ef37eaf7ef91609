// Stands in for DevExpress.XtraBars.BarButtonItem (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class BarButtonItem
    {
        public event System.EventHandler<DevExpress.XtraBars.ItemClickEventArgs> ItemClick;
        public string Caption { get; set; }
        public bool Enabled { get; set; } = true;

    }
}
