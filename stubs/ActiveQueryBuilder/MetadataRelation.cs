// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.MetadataRelation (outside code that can't be had): a relation (foreign key) between metadata tables.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class MetadataRelation
    {
    }
}
