// Stands in for DevExpress.XtraGauges.Presets.StyleManager (outside code that can't be had): the dialog over the styles
// of a gauge control's gauges; true when closed with OK.
namespace DevExpress.XtraGauges.Presets
{
    public static class StyleManager
    {
        public static bool Show(DevExpress.XtraGauges.Win.GaugeControl gaugeControl)
        {
            return DevExpress.XtraGauges.Core.GaugeDialog.Show("Style Manager", gaugeControl == null ? "" : gaugeControl.Name) == System.Windows.Forms.DialogResult.OK;
        }
    }
}
