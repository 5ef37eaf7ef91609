// Stands in for Act.UI.LayoutDesigner.LayoutFileInfo (outside code that can't be had): the type that the project's declarations name.
namespace Act.UI.LayoutDesigner
{
    public class LayoutFileInfo
    {
    }
}
