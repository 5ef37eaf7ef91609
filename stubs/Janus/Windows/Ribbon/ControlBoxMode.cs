// Stands in for Janus.Windows.Ribbon.ControlBoxMode: whether the ribbon shows the file menu (control box) button.
namespace Janus.Windows.Ribbon
{
    public enum ControlBoxMode
    {
        Automatic,
        FileMenuAndControlBox
    }
}
