// Stands in for DevExpress.XtraReports.UserDesigner.DesignBar (outside code that can't be had): a tool bar of the report designer's bar manager.
namespace DevExpress.XtraReports.UserDesigner
{
    public class DesignBar : DevExpress.XtraBars.Bar
    {
    }
}
