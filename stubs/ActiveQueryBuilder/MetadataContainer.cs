// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataContainer (outside code that can't be had): the database's metadata (tables, views, relations).
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataContainer : System.Collections.Generic.List<MetadataObject>
    {
        public event MetadataObjectEventHandler ObjectMetadataLoaded;

        /// <summary>Adds a table of that schema, name and database; loadFields raises ObjectMetadataLoaded for it.</summary>
        public MetadataObject AddTable(string schema, string name, bool loadFields, string database)
        {
            var table = new MetadataTable { Schema = schema, Name = name, Database = database };
            Add(table);
            if (loadFields) ObjectMetadataLoaded?.Invoke(this, table);
            return table;
        }
    }
}
