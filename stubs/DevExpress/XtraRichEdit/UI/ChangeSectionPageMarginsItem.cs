// Stands in for DevExpress.XtraRichEdit.UI.ChangeSectionPageMarginsItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar item with a sub menu.
namespace DevExpress.XtraRichEdit.UI
{
    public class ChangeSectionPageMarginsItem : DevExpress.XtraBars.BarSubItem
    {
    }
}
