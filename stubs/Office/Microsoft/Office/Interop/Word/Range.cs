// Stands in for Microsoft.Office.Interop.Word.Range: a run of a document's text.
namespace Microsoft.Office.Interop.Word
{
    public class Range
    {
        public Range() { }
        public Range(string text) { Text = text; }

        public string Text { get; set; } = "";
    }
}
