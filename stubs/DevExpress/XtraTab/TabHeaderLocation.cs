// Stands in for DevExpress.XtraTab.TabHeaderLocation (outside code that can't be had): the side the page headers are on.
namespace DevExpress.XtraTab
{
    public enum TabHeaderLocation { Top, Bottom, Left, Right }
}
