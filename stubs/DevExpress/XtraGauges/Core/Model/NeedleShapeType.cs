// Stands in for DevExpress.XtraGauges.Core.Model.NeedleShapeType (outside code that can't be had): the shapes of a gauge needle.
namespace DevExpress.XtraGauges.Core.Model
{
    public enum NeedleShapeType
    {
        Default,
        CircularFull1,
        FullCircular1,
        Linear1
    }
}
