// Stands in for DevExpress.XtraRichEdit.HorizontalRulerOptions (outside code that can't be had): whether the ruler shows, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class HorizontalRulerOptions
    {
        public RichEditRulerVisibility Visibility { get; set; }
    }
}
