// Stands in for DevExpress.XtraTab.TabOrientation (outside code that can't be had): how header texts run.
namespace DevExpress.XtraTab
{
    public enum TabOrientation { Default, Horizontal, Vertical }
}
