// Stands in for DevExpress.XtraReports.UserDesigner.ScriptsCommandBarItem (outside code that can't be had): the designer's scripts item.
namespace DevExpress.XtraReports.UserDesigner
{
    public class ScriptsCommandBarItem : CommandBarItem
    {
    }
}
