// Stands in for DevExpress.Utils.Menu.DXMenuItem (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.Utils.Menu
{
    public class DXMenuItem
    {
    }
}
