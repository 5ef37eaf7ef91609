// Stands in for DevExpress.XtraRichEdit.Export.Html.ExportRootTag (outside code that can't be had): the
// outermost tag the HTML exporter writes.
namespace DevExpress.XtraRichEdit.Export.Html
{
    public enum ExportRootTag
    {
        Html,
        Body
    }
}
