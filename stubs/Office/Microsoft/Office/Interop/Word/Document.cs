// Stands in for Microsoft.Office.Interop.Word.Document (a Word document): its fields, named variables and links.
namespace Microsoft.Office.Interop.Word
{
    public class Document
    {
        public Fields Fields { get; } = new Fields();

        public Document() { Fields.Document = this; }

        /// <summary>The Word application the document is open in (null for one not opened through it).</summary>
        public Application Application { get { return Owner == null ? null : Owner.Application; } }
        public Variables Variables { get; } = new Variables();
        public System.Collections.Generic.List<Hyperlink> Hyperlinks { get; } = new System.Collections.Generic.List<Hyperlink>();

        /// <summary>The documents list that holds it (Nothing for a document not opened through one).</summary>
        internal Documents Owner;

        /// <summary>The whole text of the document.</summary>
        public Range Content { get; } = new Range();

        /// <summary>The text from Start to End; without them, the whole text.</summary>
        public Range Range(object Start = null, object End = null)
        {
            if (Start == null && End == null) return Content;
            string text = Content.Text ?? "";
            int from = Start == null ? 0 : System.Math.Min(System.Convert.ToInt32(Start), text.Length);
            int to = End == null ? text.Length : System.Math.Min(System.Convert.ToInt32(End), text.Length);
            return new Range(text.Substring(from, System.Math.Max(0, to - from)));
        }

        /// <summary>True while the document is the active one.</summary>
        public bool IsActive { get; private set; }

        public void Activate() { IsActive = true; }

        /// <summary>The stand-in has no spelling dictionary: the text stays as it is.</summary>
        public void CheckSpelling() { }

        /// <summary>Closes the document (the stand-in keeps no file, so nothing is saved).</summary>
        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            IsActive = false;
            if (Owner != null) Owner.Remove(this);
        }
    }
}
