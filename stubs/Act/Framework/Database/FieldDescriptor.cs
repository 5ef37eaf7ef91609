// Stands in for Act.Framework.Database.FieldDescriptor: the definition of a field of the schema (its
// name, display name, record type and data type), as a field is defined: New FieldDescriptor(name,
// displayName, RecordType, FieldDataType), then ActFramework.Fields.Save(descriptor).
namespace Act.Framework.Database
{
    public class FieldDescriptor
    {
        /// <summary>The attributes of a field.</summary>
        public class FieldDescriptorAttributeCollection
        {
        }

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
