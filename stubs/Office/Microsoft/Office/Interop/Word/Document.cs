// Stands in for Microsoft.Office.Interop.Word.Document (a Word document): its fields, named variables and links.
namespace Microsoft.Office.Interop.Word
{
    public class Document
    {
        public Fields Fields { get; } = new Fields();
        public Variables Variables { get; } = new Variables();
        public System.Collections.Generic.List<Hyperlink> Hyperlinks { get; } = new System.Collections.Generic.List<Hyperlink>();
    }
}
