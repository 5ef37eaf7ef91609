// Stands in for Janus.Windows.GridEX.ColumnType (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public enum ColumnType
    {
        BoundImage,
        Button,
        CheckBox,
        Image,
        Link,
        NoEdit,
        Normal,
        Static,
        Text,
        DropDownList,
        RowIndicator
    }
}
