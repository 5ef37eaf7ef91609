// Stands in for DevExpress.XtraGauges.Presets.PresetManager.PresetLayoutInfo (outside code that can't be had): the
// bytes of a preset's layout, as GaugeControl.RestoreLayoutFromStream reads them.
namespace DevExpress.XtraGauges.Presets.PresetManager
{
    public class PresetLayoutInfo
    {
        public PresetLayoutInfo(byte[] data) { Data = data; }

        public byte[] Data { get; }
    }
}
