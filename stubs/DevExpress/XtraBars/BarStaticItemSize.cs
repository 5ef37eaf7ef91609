// Stands in for DevExpress.XtraBars.BarStaticItemSize (outside code that can't be had): how a static bar item sizes itself
namespace DevExpress.XtraBars
{
    public enum BarStaticItemSize
    {
        None,
        Content,
        Spring
    }
}
