// Stands in for DevExpress.XtraReports.Design.MouseTargets.MouseTargetService (outside code that can't be had): gives the designer the mouse target of each report control.
namespace DevExpress.XtraReports.Design.MouseTargets
{
    public class MouseTargetService
    {
        protected MouseTargetService(System.IServiceProvider servProvider) { }
        public virtual IMouseTarget GetMouseTarget(DevExpress.XtraReports.UI.XRControl control) { return null; }
    }
}
