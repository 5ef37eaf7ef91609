// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroupAlignment (outside code that can't be had): which end of the page a ribbon group sits at.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonPageGroupAlignment
    {
        Default,
        Near,
        Far
    }
}
