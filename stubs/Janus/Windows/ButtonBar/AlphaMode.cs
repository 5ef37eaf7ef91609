// Stands in for Janus.Windows.ButtonBar.AlphaMode: how the bar draws its images' transparency.
namespace Janus.Windows.ButtonBar
{
    public enum AlphaMode
    {
        Auto,
        Custom
    }
}
