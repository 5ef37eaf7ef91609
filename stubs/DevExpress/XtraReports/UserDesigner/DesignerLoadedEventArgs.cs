// Stands in for DevExpress.XtraReports.UserDesigner.DesignerLoadedEventArgs (outside code that can't be had): the designer host a report was loaded into
namespace DevExpress.XtraReports.UserDesigner
{
    public class DesignerLoadedEventArgs : System.EventArgs
    {
        public DesignerLoadedEventArgs(System.ComponentModel.Design.IDesignerHost designerHost) { DesignerHost = designerHost; }

        public System.ComponentModel.Design.IDesignerHost DesignerHost { get; }
    }
}
