// Stands in for DevExpress.XtraGauges.Presets.PresetManager.GaugePreset (outside code that can't be had): a saved
// gauge layout.
namespace DevExpress.XtraGauges.Presets.PresetManager
{
    public class GaugePreset
    {
        public GaugePreset(byte[] data) { LayoutInfo = new PresetLayoutInfo(data); }

        public PresetLayoutInfo LayoutInfo { get; }
    }
}
