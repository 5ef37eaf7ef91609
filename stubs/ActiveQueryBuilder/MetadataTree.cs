// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataTree (outside code that can't be had): the tree of the database objects a query builder offers
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataTree : System.Windows.Forms.TreeView
    {
    }
}
