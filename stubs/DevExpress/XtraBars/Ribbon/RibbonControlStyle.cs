// Stands in for DevExpress.XtraBars.Ribbon.RibbonControlStyle: the Office version a ribbon looks like.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonControlStyle
    {
        Default,
        Office2007,
        Office2010,
        Office2013,
        Office2019
    }
}
