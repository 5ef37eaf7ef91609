// Stands in for DevExpress.XtraGauges.Core.Model.TickmarkShapeType (outside code that can't be had): the shapes of scale tick marks.
namespace DevExpress.XtraGauges.Core.Model
{
    public enum TickmarkShapeType
    {
        Circular1,
        Circular2,
        Circular3,
        Linear1
    }
}
