// Stands in for Janus.Windows.GridEX.Export.GridEXExporter (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.Export
{
    public class GridEXExporter : System.ComponentModel.Component
    {
    }
}
