// Stands in for DevExpress.XtraRichEdit.UI.SetDoubleParagraphSpacingItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar button.
namespace DevExpress.XtraRichEdit.UI
{
    public class SetDoubleParagraphSpacingItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
