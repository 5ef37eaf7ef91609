// Stands in for DevExpress.XtraBars.BarLinkUserDefines (outside code that can't be had): which of an item
// link's own settings the designer set (flags).
namespace DevExpress.XtraBars
{
    [System.Flags]
    public enum BarLinkUserDefines
    {
        None = 0,
        KeyTip = 1
    }
}
