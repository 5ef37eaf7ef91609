// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.CollapseExpandButtonLocation (outside code that can't be had): where a field list shows its collapse button
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public enum CollapseExpandButtonLocation
    {
        Show,
        Hide,
        Left
    }
}
