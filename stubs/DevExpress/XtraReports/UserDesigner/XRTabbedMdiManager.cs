// Stands in for DevExpress.XtraReports.UserDesigner.XRTabbedMdiManager (outside code that can't be had): the designer's tabs of reports.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRTabbedMdiManager : DevExpress.XtraTabbedMdi.XtraTabbedMdiManager
    {
        public XRTabbedMdiManager() { }

        public XRTabbedMdiManager(System.ComponentModel.IContainer container) : base(container) { }

        public DevExpress.XtraBars.Docking2010.Views.BaseView View { get; set; }
        public System.Collections.Generic.List<DevExpress.XtraBars.Docking2010.Views.BaseView> ViewCollection { get; } = new System.Collections.Generic.List<DevExpress.XtraBars.Docking2010.Views.BaseView>();
    }
}
