// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataFieldList (outside code that can't be had): the columns of a metadata table.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataFieldList : System.Collections.Generic.List<MetadataField>
    {
        /// <summary>The table the fields belong to.</summary>
        public MetadataObject Parent { get; set; }

        /// <summary>Adds a field of that name and returns it.</summary>
        public MetadataField AddField(string name)
        {
            var field = new MetadataField { Name = name, Parent = Parent };
            Add(field);
            return field;
        }
    }
}
