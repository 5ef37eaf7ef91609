// Stands in for DevExpress.XtraGauges.Core.Drawing.OpacityShader (outside code that can't be had): a shader that draws a layer with the opacity its text names ("Opacity[0.75]").
namespace DevExpress.XtraGauges.Core.Drawing
{
    public class OpacityShader
    {
        public OpacityShader() { }
        public OpacityShader(string assignString) { float v; string t = (assignString ?? "").Replace("Opacity[", "").Replace("]", ""); if (float.TryParse(t, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out v)) Opacity = v; }
        public float Opacity { get; set; } = 1f;
    }
}
