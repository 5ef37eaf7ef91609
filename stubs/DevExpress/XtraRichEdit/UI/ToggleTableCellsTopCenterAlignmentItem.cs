// Stands in for DevExpress.XtraRichEdit.UI.ToggleTableCellsTopCenterAlignmentItem (outside code that can't be had): a command item of the rich-edit control's bars, a check item.
namespace DevExpress.XtraRichEdit.UI
{
    public class ToggleTableCellsTopCenterAlignmentItem : DevExpress.XtraBars.BarCheckItem
    {
    }
}
