// Stands in for DevExpress.XtraPrinting.Control.PrintControl (outside code that can't be had): the control that shows a printed document.
namespace DevExpress.XtraPrinting.Control
{
    public class PrintControl : System.Windows.Forms.Control
    {
        private DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel;

        public bool IsMetric { get; set; }
        public System.Drawing.Color PageBorderColor { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get { return lookAndFeel ?? (lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel()); } }

        /// <summary>The document the control previews.</summary>
        public DevExpress.XtraPrinting.PrintingSystem PrintingSystem { get; set; }
    }
}
