// Stands in for Janus.Windows.ExplorerBar.AlphaMode: whether the bar draws its images with transparency.
namespace Janus.Windows.ExplorerBar
{

    public enum AlphaMode
    {
        Off,
        On
    }
}
