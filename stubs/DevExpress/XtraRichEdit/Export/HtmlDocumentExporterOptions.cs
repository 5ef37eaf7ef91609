// Stands in for DevExpress.XtraRichEdit.Export.HtmlDocumentExporterOptions (outside code that can't be had):
// how the HTML exporter writes a document, kept as set.
namespace DevExpress.XtraRichEdit.Export
{
    public class HtmlDocumentExporterOptions
    {
        /// <summary>The outermost tag written: the whole page or only its body.</summary>
        public Html.ExportRootTag ExportRootTag { get; set; } = Html.ExportRootTag.Html;

        /// <summary>Where character formatting goes (inline: a style attribute on each span).</summary>
        public Html.CssPropertiesExportType CssPropertiesExportType { get; set; } = Html.CssPropertiesExportType.Inline;

        /// <summary>True: the document's default character properties are written on each span.</summary>
        public bool DefaultCharacterPropertiesExportToCss { get; set; }
    }
}
