// Stands in for DevExpress.XtraTab.XtraTabPageCollection (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraTab
{
    public class XtraTabPageCollection
    {
    }
}
