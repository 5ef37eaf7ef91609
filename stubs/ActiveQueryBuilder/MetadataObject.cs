// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataObject (outside code that can't be had): a table or view of the database's metadata.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataObject
    {
        public MetadataObject() { Fields = new MetadataFieldList { Parent = this }; }

        public string Schema { get; set; }
        public string Name { get; set; }
        public string Database { get; set; }

        public MetadataFieldList Fields { get; }

        /// <summary>The object's name, schema-qualified where it has a schema.</summary>
        public string NameStr { get { return string.IsNullOrEmpty(Schema) ? Name : Schema + "." + Name; } }
        public string NameStrNotQuoted { get { return NameStr; } }

        public MetadataQualifiedName FullName { get { return new MetadataQualifiedName(string.IsNullOrEmpty(Database) ? NameStr : Database + "." + NameStr); } }
    }
}
