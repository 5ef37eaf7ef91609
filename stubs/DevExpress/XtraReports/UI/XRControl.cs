// Stands in for DevExpress.XtraReports.UI.XRControl (outside code that can't be had): a control of a report
// (plain report engine: it keeps what the code sets, and knows the band and report it sits in).
namespace DevExpress.XtraReports.UI
{
    public class XRControl : System.ComponentModel.Component
    {
        public XRControl() { Controls = new XRControlCollection(this); }

        public string Name { get; set; }

        /// <summary>The kind of control (its type's name).</summary>
        public string ControlType { get { return GetType().Name; } }
        public virtual string Text { get; set; }
        public bool Visible { get; set; } = true;
        public XRControlCollection Controls { get; }
        public System.Drawing.Font Font { get; set; }
        public System.Drawing.Color BackColor { get; set; }
        public System.Drawing.Color ForeColor { get; set; }
        public System.Drawing.Color BorderColor { get; set; }
        public DevExpress.XtraPrinting.PaddingInfo Padding { get; set; }
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
        public DevExpress.XtraPrinting.BorderSide Borders { get; set; }
        public System.Drawing.SizeF SizeF { get; set; }
        public DevExpress.Utils.PointFloat LocationFloat { get; set; }
        public XRControlScripts Scripts { get; } = new XRControlScripts();
        public StyleUsage StylePriority { get; } = new StyleUsage();

        // Size and place, as parts of SizeF and LocationFloat.
        public float WidthF { get { return SizeF.Width; } set { SizeF = new System.Drawing.SizeF(value, SizeF.Height); } }
        public float HeightF { get { return SizeF.Height; } set { SizeF = new System.Drawing.SizeF(SizeF.Width, value); } }
        public int Height { get { return (int)HeightF; } set { HeightF = value; } }
        public float LeftF { get { return LocationFloat == null ? 0f : LocationFloat.X; } set { LocationFloat = new DevExpress.Utils.PointFloat(value, TopF); } }
        public float TopF { get { return LocationFloat == null ? 0f : LocationFloat.Y; } set { LocationFloat = new DevExpress.Utils.PointFloat(LeftF, value); } }

        // Text layout and style names, kept as set.
        public bool CanGrow { get; set; } = true;
        public bool WordWrap { get; set; } = true;
        public string StyleName { get; set; } = "";
        public string OddStyleName { get; set; } = "";
        public string EvenStyleName { get; set; } = "";
        public string TextFormatString { get; set; } = "";
        public string Bookmark { get; set; } = "";
        public DevExpress.XtraPrinting.BorderDashStyle BorderDashStyle { get; set; }

        /// <summary>The control's properties bound to data members.</summary>
        public XRBindingCollection DataBindings { get; } = new XRBindingCollection();

        /// <summary>The control's expression bindings (property, event, expression), as set.</summary>
        public System.Collections.Generic.List<ExpressionBinding> ExpressionBindings { get; } = new System.Collections.Generic.List<ExpressionBinding>();

        /// <summary>Which page edges the control keeps its distance to when the page width changes, as set.</summary>
        public HorizontalAnchorStyles AnchorHorizontal { get; set; }

        /// <summary>The control whose bookmark is the parent of this one's in the document map.</summary>
        public XRControl BookmarkParent { get; set; }

        /// <summary>Puts the control last among its parent's controls, so that it is drawn on top.</summary>
        public void BringToFront()
        {
            if (Parent == null || !Parent.Controls.Contains(this)) return;
            Parent.Controls.Remove(this);
            Parent.Controls.Add(this);
        }

        /// <summary>The summary the control shows (none: the bound value).</summary>
        public XRSummary Summary { get; set; } = new XRSummary();

        public XRFormattingRuleCollection FormattingRules { get; } = new XRFormattingRuleCollection();

        /// <summary>The control of this name among this one's controls (and, with recursive, theirs and their bands').</summary>
        public XRControl FindControl(string name, bool recursive)
        {
            foreach (XRControl c in Controls)
            {
                if (c.Name == name) return c;
                if (recursive) { XRControl found = c.FindControl(name, true); if (found != null) return found; }
            }
            XtraReport report = this as XtraReport;
            if (report != null)
                foreach (Band b in report.Bands)
                {
                    if (b.Name == name) return b;
                    if (recursive) { XRControl found = b.FindControl(name, true); if (found != null) return found; }
                }
            return null;
        }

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

        /// <summary>The control's place, as a point (the same as LocationFloat).</summary>
        public System.Drawing.PointF LocationF
        {
            get { return new System.Drawing.PointF(LeftF, TopF); }
            set { LocationFloat = new DevExpress.Utils.PointFloat(value.X, value.Y); }
        }
    }
}
