// Stands in for DevExpress.XtraReports.UI.XRControl (outside code that can't be had): a control of a report
// (plain report engine: it keeps what the code sets, and knows the band and report it sits in).
namespace DevExpress.XtraReports.UI
{
    public class XRControl : System.ComponentModel.Component
    {
        public XRControl() { Controls = new XRControlCollection(this); }

        public string Name { get; set; }
        public virtual string Text { get; set; }
        public bool Visible { get; set; } = true;
        public XRControlCollection Controls { get; }
        public System.Drawing.Font Font { get; set; }
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Color ForeColor { get; set; }
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
        public DevExpress.XtraPrinting.BorderSide Borders { get; set; }
        public System.Drawing.SizeF SizeF { get; set; }
        public DevExpress.Utils.PointFloat LocationFloat { get; set; }
        public XRControlScripts Scripts { get; } = new XRControlScripts();
        public StyleUsage StylePriority { get; } = new StyleUsage();

        /// <summary>The control (band or report) this one sits in.</summary>
        public XRControl Parent { get; internal set; }

        /// <summary>The report this control belongs to (the nearest one up).</summary>
        public virtual XtraReport Report
        {
            get { for (var c = Parent; c != null; c = c.Parent) { if (c is XtraReport r) return r; } return null; }
        }

        /// <summary>The outermost report (a subreport's host).</summary>
        public XtraReport RootReport
        {
            get { XtraReport root = this as XtraReport; for (var c = Parent; c != null; c = c.Parent) { if (c is XtraReport r) root = r; } return root; }
        }

        public event System.Drawing.Printing.PrintEventHandler BeforePrint;
        protected virtual void OnBeforePrint(System.Drawing.Printing.PrintEventArgs e) { BeforePrint?.Invoke(this, e); }
    }
}
