// Stands in for DevExpress.Utils.ToolTipTitleItem (outside code that can't be had): the title line of a tool tip
namespace DevExpress.Utils
{
    public class ToolTipTitleItem : ToolTipItem
    {
    }
}
