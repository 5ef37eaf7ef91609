// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataField (outside code that can't be had): a column of a metadata table.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataField
    {
        public string Name { get; set; }
        public string AltName { get; set; }

        /// <summary>The name without quotes (the name as given).</summary>
        public string NameStrNotQuoted { get { return Name; } }

        /// <summary>The table the field belongs to (Nothing for a field of no table).</summary>
        public MetadataObject Parent { get; set; }

        public MetadataQualifiedName FullName { get { return new MetadataQualifiedName(Parent == null ? Name : Parent.NameStr + "." + Name); } }

        /// <summary>The field's name as the SQL names it.</summary>
        public string NameStr { get { return Name; } }
    }
}
