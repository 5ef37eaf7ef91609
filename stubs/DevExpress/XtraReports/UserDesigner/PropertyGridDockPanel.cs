// Stands in for DevExpress.XtraReports.UserDesigner.PropertyGridDockPanel (outside code that can't be had): the designer's property grid panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class PropertyGridDockPanel : DesignDockPanel
    {
    }
}
