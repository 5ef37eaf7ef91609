// Stands in for DevExpress.XtraPrinting.Control.PrintControl (outside code that can't be had): the control that shows a printed document (its rows as lines of text).
namespace DevExpress.XtraPrinting.Control
{
    public class PrintControl : System.Windows.Forms.Control
    {
        private DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel;

        public bool IsMetric { get; set; }
        public System.Drawing.Color PageBorderColor { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get { return lookAndFeel ?? (lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel()); } }

        private DevExpress.XtraPrinting.PrintingSystem printingSystem;

        /// <summary>The document the control previews: its rows, a line each under a line of the column names.</summary>
        public DevExpress.XtraPrinting.PrintingSystem PrintingSystem
        {
            get { return printingSystem; }
            set { printingSystem = value; Invalidate(); }
        }

        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            base.OnPaint(e);
            if (printingSystem == null) return;
            float y = 4;
            foreach (string line in printingSystem.Lines("    ", false))
            {
                e.Graphics.DrawString(line, Font, System.Drawing.Brushes.Black, 4, y);
                y += Font.Height;
            }
        }
    }
}
