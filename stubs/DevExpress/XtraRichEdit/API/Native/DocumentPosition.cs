// Stands in for DevExpress.XtraRichEdit.API.Native.DocumentPosition (outside code that can't be had): a character offset in a document.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class DocumentPosition
    {
        public DocumentPosition(int offset) { Offset = offset; }
        public int Offset { get; }
        public int ToInt() { return Offset; }
        public override string ToString() { return Offset.ToString(); }
    }
}
