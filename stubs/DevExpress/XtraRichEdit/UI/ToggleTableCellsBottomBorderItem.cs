// Stands in for DevExpress.XtraRichEdit.UI.ToggleTableCellsBottomBorderItem (outside code that can't be had): a command item of the rich-edit control's bars, a check item.
namespace DevExpress.XtraRichEdit.UI
{
    public class ToggleTableCellsBottomBorderItem : DevExpress.XtraBars.BarCheckItem
    {
    }
}
