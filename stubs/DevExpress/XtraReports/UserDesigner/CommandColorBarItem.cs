// Stands in for DevExpress.XtraReports.UserDesigner.CommandColorBarItem (outside code that can't be had): a designer command's colour item.
namespace DevExpress.XtraReports.UserDesigner
{
    public class CommandColorBarItem : CommandBarItem
    {
        public DevExpress.Utils.DefaultBoolean CloseSubMenuOnClickMode { get; set; }
    }
}
