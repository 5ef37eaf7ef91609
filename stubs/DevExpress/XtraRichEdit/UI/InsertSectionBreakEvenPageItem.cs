// Stands in for DevExpress.XtraRichEdit.UI.InsertSectionBreakEvenPageItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar button.
namespace DevExpress.XtraRichEdit.UI
{
    public class InsertSectionBreakEvenPageItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
