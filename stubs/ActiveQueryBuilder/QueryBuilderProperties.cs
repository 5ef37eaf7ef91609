// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilderProperties (outside code that can't be had): the pages of the query settings form
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public enum QueryBuilderProperties
    {
        Syntax,
        Metadata,
        All
    }
}
