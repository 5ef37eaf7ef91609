// Stands in for DevExpress.XtraReports.UserDesigner.BarInfo (outside code that can't be had): names the tool bar of the designer's bar manager that holds the tool box's tools.
namespace DevExpress.XtraReports.UserDesigner
{
    public class BarInfo
    {
        public DevExpress.XtraBars.Bar Bar { get; set; }
        public ToolboxType ToolboxType { get; set; }
    }
}
