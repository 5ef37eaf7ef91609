// Stands in for DevExpress.XtraRichEdit.UI.ChangeFontNameItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar item with an in-place editor.
namespace DevExpress.XtraRichEdit.UI
{
    public class ChangeFontNameItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
