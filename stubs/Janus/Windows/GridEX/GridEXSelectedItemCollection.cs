// Stands in for Janus.Windows.GridEX.GridEXSelectedItemCollection (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class GridEXSelectedItemCollection
    {
    }
}
