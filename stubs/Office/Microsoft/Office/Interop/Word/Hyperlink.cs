// Stands in for Microsoft.Office.Interop.Word.Hyperlink: a link in a document.
namespace Microsoft.Office.Interop.Word
{
    public class Hyperlink
    {
        public string Address { get; set; }
        public string TextToDisplay { get; set; }
    }
}
