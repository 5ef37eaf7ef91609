// Stands in for TXTextControl.DocumentTargetCollection (outside code that can't be had): the targets of a document.
namespace TXTextControl
{
    public class DocumentTargetCollection : System.Collections.Generic.IEnumerable<DocumentTarget>
    {
        internal readonly System.Collections.Generic.List<DocumentTarget> Items = new System.Collections.Generic.List<DocumentTarget>();

        internal DocumentTargetCollection() { }

        public int Count { get { return Items.Count; } }

        public bool Add(DocumentTarget target) { Items.Add(target); return true; }

        public System.Collections.Generic.IEnumerator<DocumentTarget> GetEnumerator() { return Items.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
