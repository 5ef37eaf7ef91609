// Stands in for DevExpress.XtraReports.UI.XRControlStyle (outside code that can't be had): a named style of report controls: colours, font, borders, padding and alignment.
namespace DevExpress.XtraReports.UI
{
    public class XRControlStyle
    {
        public string Name { get; set; }
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Color ForeColor { get; set; }
        public System.Drawing.Color BorderColor { get; set; }
        public System.Drawing.Font Font { get; set; }
        public DevExpress.XtraPrinting.BorderSide Borders { get; set; }
        public float BorderWidth { get; set; }
        public DevExpress.XtraPrinting.BorderDashStyle BorderDashStyle { get; set; }
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
        public StyleUsage StyleUsing { get; } = new StyleUsage();
    }
}
