// Stands in for Microsoft.Office.Interop.Word.Variables: the named values stored in a document.
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Microsoft.Office.Interop.Word
{
    public class Variables : IEnumerable
    {
        private readonly List<Variable> items = new List<Variable>();
        private readonly Application application;

        public Variables() { }
        public Variables(Application application) { this.application = application; }

        public int Count { get { return items.Count; } }

        /// <summary>By name, or by position counted from 1.</summary>
        public Variable this[object index]
        {
            get
            {
                if (index is int i) return items[i - 1];
                return items.FirstOrDefault(v => string.Equals(v.Name, System.Convert.ToString(index), System.StringComparison.OrdinalIgnoreCase));
            }
        }

        /// <summary>Adds the variable; Word refuses a name that is already there.</summary>
        public Variable Add(string Name, object Value = null)
        {
            if (items.Any(v => string.Equals(v.Name, Name, System.StringComparison.OrdinalIgnoreCase)))
                throw new System.Runtime.InteropServices.COMException("The variable name is already in use.");
            var v = new Variable(application, Name, System.Convert.ToString(Value));
            v.Owner = this;
            items.Add(v);
            return v;
        }

        internal void Remove(Variable v) { items.Remove(v); }

        public IEnumerator GetEnumerator() { return items.ToArray().GetEnumerator(); }
    }
}
