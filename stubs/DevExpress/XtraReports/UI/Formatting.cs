// Stands in for DevExpress.XtraReports.UI.Formatting (outside code that can't be had): the look a formatting rule
// gives, kept as set.
namespace DevExpress.XtraReports.UI
{
    public class Formatting
    {
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Color ForeColor { get; set; }
        public System.Drawing.Font Font { get; set; }
        public bool? Visible { get; set; }
    }
}
