using DevExpress.XtraRichEdit.API.Native;
namespace Gallanex.AI.UI
{
    /// <summary>
    /// Offsets in a rich-edit document, for SyntaxHighlightService.
    /// </summary>
    internal static class DocumentHelper
    {
        /// <summary>
        /// The document offset of the paragraph's first character.
        /// </summary>
        public static int GetParagraphStart(Paragraph paragraph)
        {
            return paragraph.Range.Start.ToInt();
        }
    }
}
