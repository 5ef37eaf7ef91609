// Stands in for DevExpress.XtraRichEdit.Export.Html.HtmlExporter (outside code that can't be had): writes a
// rich-edit document as HTML: each paragraph (line) of its text a <p> holding one <span>; with
// DefaultCharacterPropertiesExportToCss the document's default character properties go inline on the span.
namespace DevExpress.XtraRichEdit.Export.Html
{
    public class HtmlExporter
    {
        private readonly Model.DocumentModel model;
        private readonly HtmlDocumentExporterOptions options;

        public HtmlExporter(Model.DocumentModel model, HtmlDocumentExporterOptions options)
        {
            this.model = model;
            this.options = options ?? new HtmlDocumentExporterOptions();
        }

        public string Export()
        {
            var html = new System.Text.StringBuilder();
            string style = options.DefaultCharacterPropertiesExportToCss ? Css(model.DefaultCharacterProperties) : string.Empty;
            string span = style.Length > 0 ? "<span style=\"" + style + "\">" : "<span>";
            foreach (string line in model.Text.Replace("\r\n", "\n").Split('\n'))
                html.Append("<p>").Append(span).Append(System.Net.WebUtility.HtmlEncode(line)).Append("</span></p>");
            string body = "<body>" + html + "</body>";
            return options.ExportRootTag == ExportRootTag.Body ? body : "<html><head></head>" + body + "</html>";
        }

        /// <summary>The properties that are set, as CSS declarations each ending in ';' (colours as #RRGGBB).</summary>
        private static string Css(API.Native.CharacterProperties properties)
        {
            var css = new System.Text.StringBuilder();
            if (properties.FontName != null) css.Append("font-family:").Append(properties.FontName).Append(';');
            if (properties.FontSize.HasValue) css.Append("font-size:").Append(properties.FontSize.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)).Append("pt;");
            if (properties.Bold.HasValue) css.Append("font-weight:").Append(properties.Bold.Value ? "bold" : "normal").Append(';');
            if (properties.ForeColor.HasValue) css.Append("color:").Append(Hex(properties.ForeColor.Value)).Append(';');
            if (properties.BackColor.HasValue) css.Append("background-color:").Append(Hex(properties.BackColor.Value)).Append(';');
            return css.ToString();
        }

        private static string Hex(System.Drawing.Color c) { return "#" + c.R.ToString("X2") + c.G.ToString("X2") + c.B.ToString("X2"); }
    }
}
