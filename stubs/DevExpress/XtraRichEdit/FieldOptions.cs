// Stands in for DevExpress.XtraRichEdit.FieldOptions (outside code that can't be had): how fields are highlighted, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class FieldOptions
    {
        public FieldsHighlightMode HighlightMode { get; set; }
        public System.Drawing.Color HighlightColor { get; set; }
    }
}
