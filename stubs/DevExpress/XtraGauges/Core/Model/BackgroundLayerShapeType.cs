// Stands in for DevExpress.XtraGauges.Core.Model.BackgroundLayerShapeType (outside code that can't be had): the shapes of a gauge background.
namespace DevExpress.XtraGauges.Core.Model
{
    public enum BackgroundLayerShapeType
    {
        CircularFull1,
        CircularHalf1,
        CircularQuarter1,
        CircularEighth25,
        Linear1
    }
}
