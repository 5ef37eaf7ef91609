// Stands in for Act.Framework.Database.FieldDescriptor: the definition of a field of the schema (its
// name, display name, record type and data type), as a field is defined: New FieldDescriptor(name,
// displayName, RecordType, FieldDataType), then ActFramework.Fields.Save(descriptor).
namespace Act.Framework.Database
{
    public class FieldDescriptor
    {
        /// <summary>The attributes of a field.</summary>
        public class FieldDescriptorAttributeCollection : System.Collections.Generic.IEnumerable<System.Attribute>
        {
            private readonly System.Collections.Generic.Dictionary<FieldProperty, System.Attribute> attributes =
                new System.Collections.Generic.Dictionary<FieldProperty, System.Attribute>();

            /// <summary>The field's attribute of that kind (null when it has none); setting null removes it.</summary>
            public System.Attribute this[FieldProperty property]
            {
                get { System.Attribute a; return attributes.TryGetValue(property, out a) ? a : null; }
                set { if (value == null) attributes.Remove(property); else attributes[property] = value; }
            }

            public bool Contains(FieldProperty property) { return attributes.ContainsKey(property); }

            public int Count { get { return attributes.Count; } }

            public System.Collections.Generic.IEnumerator<System.Attribute> GetEnumerator() { return attributes.Values.GetEnumerator(); }

            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
        }

        private readonly FieldDescriptorAttributeCollection attributes = new FieldDescriptorAttributeCollection();

        /// <summary>The field's attributes by kind (length, default value, pick list ...), as set.</summary>
        public FieldDescriptorAttributeCollection Attributes { get { return attributes; } }

        public FieldDescriptor() { }

        public FieldDescriptor(string name, string displayName, RecordType recordType, FieldDataType fieldType)
        {
            Name = name;
            DisplayName = displayName;
            RecordType = recordType;
            ACTFieldType = fieldType;
        }

        /// <summary>The field's name (its column).</summary>
        public string Name { get; set; }

        public string DisplayName { get; set; }

        public RecordType RecordType { get; set; }

        public FieldDataType ACTFieldType { get; set; }

        public override string ToString() { return DisplayName ?? Name; }
    }
}
