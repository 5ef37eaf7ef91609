// Stands in for DevExpress.XtraRichEdit.UI.ChangeTableBorderLineWeightItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar item with an in-place editor.
namespace DevExpress.XtraRichEdit.UI
{
    public class ChangeTableBorderLineWeightItem : DevExpress.XtraBars.BarEditItem
    {
    }
}
