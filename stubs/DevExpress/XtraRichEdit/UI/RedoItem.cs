// Stands in for DevExpress.XtraRichEdit.UI.RedoItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar button.
namespace DevExpress.XtraRichEdit.UI
{
    public class RedoItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
