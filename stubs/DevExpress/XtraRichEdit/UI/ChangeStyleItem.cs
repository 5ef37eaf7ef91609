// Stands in for DevExpress.XtraRichEdit.UI.ChangeStyleItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar item with an in-place editor.
namespace DevExpress.XtraRichEdit.UI
{
    public class ChangeStyleItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
