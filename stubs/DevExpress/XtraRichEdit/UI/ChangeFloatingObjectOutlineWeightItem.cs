// Stands in for DevExpress.XtraRichEdit.UI.ChangeFloatingObjectOutlineWeightItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar item with an in-place editor.
namespace DevExpress.XtraRichEdit.UI
{
    public class ChangeFloatingObjectOutlineWeightItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
