// Stands in for Act.Framework.Database.FieldDescriptorCollection (outside code that can't be had): the fields of a
// record type (FieldDescriptorManager.GetFields); fields["name"] finds one by its name or display name (null: none).
using System;
using System.Collections.Generic;

namespace Act.Framework.Database
{
    public class FieldDescriptorCollection : IEnumerable<FieldDescriptor>
    {
        private readonly List<FieldDescriptor> fields;

        internal FieldDescriptorCollection(IEnumerable<FieldDescriptor> fields) { this.fields = new List<FieldDescriptor>(fields); }

        public int Count { get { return fields.Count; } }

        public FieldDescriptor this[int index] { get { return fields[index]; } }

        public FieldDescriptor this[string name]
        {
            get
            {
                foreach (FieldDescriptor f in fields)
                    if (string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase)) return f;
                foreach (FieldDescriptor f in fields)
                    if (string.Equals(f.DisplayName, name, StringComparison.OrdinalIgnoreCase)) return f;
                return null;
            }
        }

        public IEnumerator<FieldDescriptor> GetEnumerator() { return fields.GetEnumerator(); }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
