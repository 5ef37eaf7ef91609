// Stands in for DevExpress.XtraReports.UserDesigner.XRTabbedMdiManager (outside code that can't be had): the designer's tabs of reports.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRTabbedMdiManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public XRTabbedMdiManager() { }

        public XRTabbedMdiManager(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        /// <summary>The form whose MDI children show as tabs.</summary>
        public System.Windows.Forms.Form MdiParent { get; set; }
        public DevExpress.XtraBars.Docking2010.Views.BaseView View { get; set; }
        public System.Collections.Generic.List<DevExpress.XtraBars.Docking2010.Views.BaseView> ViewCollection { get; } = new System.Collections.Generic.List<DevExpress.XtraBars.Docking2010.Views.BaseView>();

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
