// Stands in for DevExpress.XtraReports.UserDesigner.DesignerLoadedEventHandler (outside code that can't be had): the handler of a report-loaded event
namespace DevExpress.XtraReports.UserDesigner
{
    public delegate void DesignerLoadedEventHandler(object sender, DesignerLoadedEventArgs e);
}
