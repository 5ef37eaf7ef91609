// Stands in for DevExpress.XtraRichEdit.Export.Html.CssPropertiesExportType (outside code that can't be had):
// where the HTML exporter puts character formatting (inline: a style attribute on each span).
namespace DevExpress.XtraRichEdit.Export.Html
{
    public enum CssPropertiesExportType
    {
        Inline
    }
}
