// Stands in for DevExpress.XtraRichEdit.RichEditRulerVisibility (outside code that can't be had): whether a rich-edit ruler shows.
namespace DevExpress.XtraRichEdit
{
    public enum RichEditRulerVisibility
    {
        Auto,
        Visible,
        Hidden
    }
}
