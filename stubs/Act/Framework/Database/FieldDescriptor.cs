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

        /// <summary>A field of a custom entity (its record type is CustomEntity); the display name is also its alias (callers pass the alias there and read it back as Alias).</summary>
        public FieldDescriptor(string name, string displayName, Act.Framework.CustomEntities.CustomEntityDescriptor entityDescriptor, FieldDataType fieldType)
            : this(name, displayName, RecordType.CustomEntity, fieldType)
        {
            EntityDescriptor = entityDescriptor;
            Alias = displayName;
        }

        /// <summary>The custom entity the field belongs to (Nothing for the main record types).</summary>
        public Act.Framework.CustomEntities.CustomEntityDescriptor EntityDescriptor { get; private set; }

        /// <summary>The name of the table the field belongs to: the custom entity's, else the record type's.</summary>
        public string EntityName { get { return EntityDescriptor != null ? EntityDescriptor.Name : RecordType.ToString(); } }

        /// <summary>Whether the field's value can't be changed (kept).</summary>
        public bool IsReadOnly { get; set; }

        /// <summary>Whether the field may be left empty (true unless set).</summary>
        public bool AllowEmpty { get; set; } = true;

        /// <summary>The field's name (its column).</summary>
        public string Name { get; set; }

        public string DisplayName { get; set; }

        public RecordType RecordType { get; set; }

        public FieldDataType ACTFieldType { get; set; }

        /// <summary>The field's data type, as ACTFieldType.</summary>
        public FieldDataType FieldDataType { get { return ACTFieldType; } set { ACTFieldType = value; } }

        /// <summary>The column the field is stored in (its name).</summary>
        public string ColumnName { get { return Name; } }

        /// <summary>The field's alias (Nothing when it has none).</summary>
        public string Alias { get; set; }

        /// <summary>Whether access to the field is limited for some users or teams.</summary>
        public bool IsRestricted { get; set; }

        /// <summary>Whether changes of the field are recorded in the history.</summary>
        public bool IsTracked { get; set; }

        /// <summary>Whether the field is a primary field of its record (kept).</summary>
        public bool IsPrimary { get; set; }

        /// <summary>Whether a pick list can be bound to the field: not for yes/no, memo, rich-text, picture, binary,
        /// calculated or annual-event fields.</summary>
        public bool IsBindingSupported
        {
            get
            {
                switch (ACTFieldType)
                {
                    case FieldDataType.YesNo: case FieldDataType.Boolean: case FieldDataType.Bit: case FieldDataType.Memo:
                    case FieldDataType.RichText: case FieldDataType.Picture: case FieldDataType.Image: case FieldDataType.Binary:
                    case FieldDataType.Calculated: case FieldDataType.AnnualEvent: return false;
                    default: return true;
                }
            }
        }

        private bool IsNumericField
        {
            get
            {
                switch (ACTFieldType)
                {
                    case FieldDataType.Number: case FieldDataType.Currency: case FieldDataType.Decimal: case FieldDataType.Integer:
                    case FieldDataType.Numeric: case FieldDataType.Long: case FieldDataType.Double: case FieldDataType.Money:
                    case FieldDataType.Float: case FieldDataType.Short: return true;
                    default: return false;
                }
            }
        }

        /// <summary>Whether a pick list of the kind can be bound to the field: numeric lists to numeric fields, the
        /// other lists (text, users, user-defined) to the other fields that take a pick list.</summary>
        public bool CanBindTo(Act.Framework.PickLists.PickListType type)
        {
            if (!IsBindingSupported) return false;
            switch (type)
            {
                case Act.Framework.PickLists.PickListType.Numeric: case Act.Framework.PickLists.PickListType.Integer:
                case Act.Framework.PickLists.PickListType.LongNumeric: case Act.Framework.PickLists.PickListType.Decimal:
                case Act.Framework.PickLists.PickListType.Currency: case Act.Framework.PickLists.PickListType.Percentage:
                    return IsNumericField;
                default:
                    return !IsNumericField;
            }
        }

        private string saved;

        private string State()
        {
            return string.Join("|", new[] { Name, DisplayName, Alias, ACTFieldType.ToString(), IsPrimary.ToString(), IsReadOnly.ToString(), AllowEmpty.ToString(), IsTracked.ToString() });
        }

        /// <summary>Records the descriptor as it is in the schema (read from it or just saved).</summary>
        internal void MarkSaved() { saved = State(); }

        /// <summary>Whether the descriptor differs from the schema's field (always for one not yet saved).</summary>
        public bool HasChanges { get { return saved == null || saved != State(); } }

        public override string ToString() { return DisplayName ?? Name; }
    }
}
