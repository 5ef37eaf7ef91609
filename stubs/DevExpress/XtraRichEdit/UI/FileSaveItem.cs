// Stands in for DevExpress.XtraRichEdit.UI.FileSaveItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar button.
namespace DevExpress.XtraRichEdit.UI
{
    public class FileSaveItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
