// Stands in for DevExpress.XtraRichEdit.API.Native.SyntaxHighlightProperties (outside code that can't be had):
// the colours of one highlighted token.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class SyntaxHighlightProperties
    {
        public System.Drawing.Color ForeColor { get; set; }
        public System.Drawing.Color BackColor { get; set; }
    }
}
