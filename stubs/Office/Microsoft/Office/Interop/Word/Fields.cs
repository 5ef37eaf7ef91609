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

        public IEnumerator GetEnumerator() { return items.ToArray().GetEnumerator(); }
    }
}
