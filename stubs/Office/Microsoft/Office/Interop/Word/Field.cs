// Stands in for Microsoft.Office.Interop.Word.Field: a field of a document: its code (e.g. DOCVARIABLE name),
// the result it shows and its kind.
namespace Microsoft.Office.Interop.Word
{
    public class Field
    {
        public Field(WdFieldType type, string code, string result)
        {
            Type = type;
            Code = new Range(code);
            Result = new Range(result);
        }

        public WdFieldType Type { get; set; }
        public Range Code { get; }
        public Range Result { get; }

        /// <summary>True after Select (the selection the next typing replaces).</summary>
        public bool Selected { get; private set; }

        public void Select() { Selected = true; }
    }
}
