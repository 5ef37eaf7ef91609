// Stands in for DevExpress.Utils.WordWrap (outside code that can't be had): whether text wraps.
namespace DevExpress.Utils
{
    public enum WordWrap
    {
        Default,
        Wrap,
        NoWrap
    }
}
