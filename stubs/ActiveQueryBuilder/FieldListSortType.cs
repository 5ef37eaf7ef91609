// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListSortType (outside code that can't be had): the order of a field list
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public enum FieldListSortType
    {
        Positional,
        Alphabetical,
        Name
    }
}
