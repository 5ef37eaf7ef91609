// Stands in for Microsoft.Office.Interop.Word.Fields: the fields of a document.
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Word
{
    public class Fields : IEnumerable
    {
        private readonly List<Field> items = new List<Field>();

        public int Count { get { return items.Count; } }

        /// <summary>Word counts from 1.</summary>
        public Field this[int index] { get { return items[index - 1]; } }

        public Field Add(WdFieldType type, string code, string result = "")
        {
            var f = new Field(type, code, result);
            items.Add(f);
            return f;
        }

        /// <summary>The document the fields are in.</summary>
        internal Document Document;

        /// <summary>As Word: a field of the given type at the range, Text being what follows the type's keyword in its code
        /// (for a DOCVARIABLE field, the variable's name).</summary>
        public Field Add(Range Range, object Type, object Text = null, object PreserveFormatting = null)
        {
            var type = (WdFieldType)System.Convert.ToInt32(Type);
            var f = new Field(type, (type == WdFieldType.wdFieldDocVariable ? "DOCVARIABLE " : "") + System.Convert.ToString(Text), "");
            f.Owner = this;
            items.Add(f);
            return f;
        }

        public IEnumerator GetEnumerator() { return items.ToArray().GetEnumerator(); }
    }
}
