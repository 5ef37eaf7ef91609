// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.OLEDBMetadataProvider (outside code that can't be had): reads the database's metadata through an OLE DB connection
// (an ADO.NET connection: each caller's System.Data.OleDb classes are its own source, see stubs/OleDb).
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class OLEDBMetadataProvider : System.ComponentModel.Component
    {
        public System.Data.Common.DbConnection Connection { get; set; }

        public OLEDBMetadataProvider() { }

        public OLEDBMetadataProvider(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }
    }
}
