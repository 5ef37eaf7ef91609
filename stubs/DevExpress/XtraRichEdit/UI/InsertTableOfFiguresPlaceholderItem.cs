// Stands in for DevExpress.XtraRichEdit.UI.InsertTableOfFiguresPlaceholderItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar item with a sub menu.
namespace DevExpress.XtraRichEdit.UI
{
    public class InsertTableOfFiguresPlaceholderItem : DevExpress.XtraBars.BarSubItem
    {
    }
}
