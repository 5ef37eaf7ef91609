// Stands in for DevExpress.XtraGauges.Core.Model.EffectLayerShapeType (outside code that can't be had): the shapes of a gauge effect layer.
namespace DevExpress.XtraGauges.Core.Model
{
    public enum EffectLayerShapeType
    {
        Default,
        Type1,
        Type2,
        Type3,
        Type4
    }
}
