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

        /// <summary>The fields of the document it is in (set when added by range).</summary>
        internal Fields Owner;

        /// <summary>Works out the result again: a DOCVARIABLE field shows its document's variable of that name (empty when there is none).</summary>
        public void Update()
        {
            if (Type != WdFieldType.wdFieldDocVariable || Owner == null || Owner.Document == null) return;
            string name = Code.Text.Trim();
            if (name.StartsWith("DOCVARIABLE ", System.StringComparison.OrdinalIgnoreCase)) name = name.Substring(12).Trim();
            Variable v = Owner.Document.Variables[name];
            Result.Text = v == null ? "" : v.Value;
        }

        /// <summary>True after Select (the selection the next typing replaces).</summary>
        public bool Selected { get; private set; }

        public void Select() { Selected = true; }
    }
}
