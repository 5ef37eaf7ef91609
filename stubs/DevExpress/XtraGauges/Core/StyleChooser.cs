// Stands in for DevExpress.XtraGauges.Core.StyleChooser (outside code that can't be had): the dialog where the user
// picks a style for a gauge; true when closed with OK.
namespace DevExpress.XtraGauges.Core
{
    public static class StyleChooser
    {
        public static bool Show(DevExpress.XtraGauges.Base.IGauge gauge)
        {
            return GaugeDialog.Show("Style Chooser", gauge == null ? "" : gauge.Name) == System.Windows.Forms.DialogResult.OK;
        }
    }
}
