// Stands in for DevExpress.XtraReports.Design.IFieldListDragDropService (outside code that can't be had): the service that handles fields dragged from the field list.
namespace DevExpress.XtraReports.Design
{
    public interface IFieldListDragDropService
    {
        IDragHandler GetDragHandler();
    }
}
