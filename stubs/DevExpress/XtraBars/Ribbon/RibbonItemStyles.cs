// Stands in for DevExpress.XtraBars.Ribbon.RibbonItemStyles (outside code that can't be had): the sizes a ribbon item may take
namespace DevExpress.XtraBars.Ribbon
{
    [System.Flags]
    public enum RibbonItemStyles
    {
        Default = 0,
        Large = 1,
        SmallWithText = 2,
        SmallWithoutText = 4,
        All = 7
    }
}
