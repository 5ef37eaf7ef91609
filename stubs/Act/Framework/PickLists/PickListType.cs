// Stands in for Act.Framework.PickLists.PickListType (outside code that can't be had): the kind of values a pick
// list holds; its members are the names the project's code uses.
namespace Act.Framework.PickLists
{
    public enum PickListType
    {
        Text,
        String,
        FreeText,
        Numeric,
        Integer,
        LongNumeric,
        Decimal,
        Currency,
        Percentage,
        User,
        UserList,
        UserDefined,
        Custom,
        HotFix
    }
}
