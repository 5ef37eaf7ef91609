// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.ObjectsSortingType (outside code that can't be had): the order of the metadata tree
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public enum ObjectsSortingType
    {
        AsIs,
        Alphabetical,
        None
    }
}
