// Stands in for DevExpress.XtraReports.Design.MouseTargets.SubreportMouseTarget (outside code that can't be had): the mouse target of a subreport control.
namespace DevExpress.XtraReports.Design.MouseTargets
{
    public class SubreportMouseTarget : IMouseTarget
    {
        public SubreportMouseTarget(DevExpress.XtraReports.UI.XRControl reportControl, System.IServiceProvider servProvider) { XRControl = reportControl; }
        protected DevExpress.XtraReports.UI.XRControl XRControl { get; }

        /// <summary>The report the subreport control is on (the top of its parents).</summary>
        protected DevExpress.XtraReports.UI.XtraReport RootReport { get { return XRControl == null ? null : XRControl.RootReport; } }
        public virtual void HandleDoubleClick(object sender, DevExpress.XtraReports.Design.BandMouseEventArgs e) { }
    }
}
