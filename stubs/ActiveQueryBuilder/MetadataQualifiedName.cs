// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataQualifiedName (outside code that can't be had): the full name of a database object or column
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataQualifiedName
    {
        public MetadataQualifiedName(string qualifiedName) { QualifiedName = qualifiedName; }

        public string QualifiedName { get; }

        public override string ToString() { return QualifiedName; }
    }
}
