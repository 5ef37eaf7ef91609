// Stands in for DevExpress.XtraRichEdit.UI.FontBar (outside code that can't be had): the rich-edit control's
// font tool bar, a bar that keeps the control its items act on.
namespace DevExpress.XtraRichEdit.UI
{
    public class FontBar : DevExpress.XtraBars.Bar
    {
        public RichEditControl Control { get; set; }
    }
}
