// Stands in for DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge (outside code that can't be had): a circular gauge: its scales, needles and layers.
namespace DevExpress.XtraGauges.Win.Gauges.Circular
{
    public class CircularGauge : DevExpress.XtraGauges.Base.IGauge, System.ComponentModel.ISupportInitialize
    {
        public string Name { get; set; }
        public System.Drawing.Rectangle Bounds { get; set; }
        public System.Collections.Generic.List<ArcScaleComponent> Scales { get; } = new System.Collections.Generic.List<ArcScaleComponent>();
        public System.Collections.Generic.List<ArcScaleNeedleComponent> Needles { get; } = new System.Collections.Generic.List<ArcScaleNeedleComponent>();
        public System.Collections.Generic.List<ArcScaleBackgroundLayerComponent> BackgroundLayers { get; } = new System.Collections.Generic.List<ArcScaleBackgroundLayerComponent>();
        public System.Collections.Generic.List<ArcScaleEffectLayerComponent> EffectLayers { get; } = new System.Collections.Generic.List<ArcScaleEffectLayerComponent>();
        public void BeginInit() { }
        public void EndInit() { }
    }
}
