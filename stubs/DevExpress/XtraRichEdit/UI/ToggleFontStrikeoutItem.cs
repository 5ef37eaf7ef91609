// Stands in for DevExpress.XtraRichEdit.UI.ToggleFontStrikeoutItem (outside code that can't be had): a command item of the rich-edit control's bars, a check item.
namespace DevExpress.XtraRichEdit.UI
{
    public class ToggleFontStrikeoutItem : DevExpress.XtraBars.BarCheckItem
    {
    }
}
