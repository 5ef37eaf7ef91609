// Stands in for DevExpress.XtraRichEdit.RichEditAppearance (outside code that can't be had): a rich-edit control's appearances.
namespace DevExpress.XtraRichEdit
{
    public class RichEditAppearance
    {
        public DevExpress.Utils.AppearanceObject Text { get; } = new DevExpress.Utils.AppearanceObject();
    }
}
