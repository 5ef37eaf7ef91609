// Stands in for DevExpress.XtraRichEdit.UI.ChangeLanguageItem (outside code that can't be had): a command item of the rich-edit control's bars, a bar button.
namespace DevExpress.XtraRichEdit.UI
{
    public class ChangeLanguageItem : DevExpress.XtraBars.BarButtonItem
    {
    }
}
