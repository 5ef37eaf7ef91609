// Stands in for DevExpress.XtraReports.Design.IDragHandler (outside code that can't be had): a handler of one drag from the field list.
namespace DevExpress.XtraReports.Design
{
    public interface IDragHandler
    {
    }
}
