// Stands in for DevExpress.XtraBars.BarShortcut (outside code that can't be had): a bar item's keyboard shortcut.
namespace DevExpress.XtraBars
{
    public class BarShortcut
    {
        public BarShortcut(System.Windows.Forms.Keys key) { Key = key; }

        public System.Windows.Forms.Keys Key { get; }
    }
}
