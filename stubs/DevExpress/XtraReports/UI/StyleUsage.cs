// Stands in for DevExpress.XtraReports.UI.StyleUsage (outside code that can't be had): which of a control's own style settings win over its style's.
namespace DevExpress.XtraReports.UI
{
    public class StyleUsage
    {
        public bool UseBorders { get; set; } = true;
        public bool UseFont { get; set; } = true;
        public bool UseTextAlignment { get; set; } = true;
        public bool UsePadding { get; set; } = true;
        public bool UseBackColor { get; set; } = true;
        public bool UseForeColor { get; set; } = true;
    }
}
