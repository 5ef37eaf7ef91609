// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.LinkSideType (outside code that can't be had): the join type of one side of a link
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public enum LinkSideType
    {
        Inner,
        Outer
    }
}
