// Stands in for DevExpress.XtraRichEdit.UI.SetFloatingObjectBottomRightAlignmentItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar button.
namespace DevExpress.XtraRichEdit.UI
{
    public class SetFloatingObjectBottomRightAlignmentItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
