// Stands in for Microsoft.Office.Interop.Word.Documents: the documents open in a Word application.
namespace Microsoft.Office.Interop.Word
{
    public class Documents : System.Collections.Generic.List<Document>
    {
        /// <summary>The Word application the documents are open in.</summary>
        internal Application Application;

        /// <summary>A new empty document, added to the open ones.</summary>
        public Document Add(object Template = null, object NewTemplate = null, object DocumentType = null, object Visible = null)
        {
            Document d = new Document();
            d.Owner = this;
            base.Add(d);
            return d;
        }
    }
}
