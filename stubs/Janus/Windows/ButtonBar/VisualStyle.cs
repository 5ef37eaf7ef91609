// Stands in for Janus.Windows.ButtonBar.VisualStyle: the look of a bar.
namespace Janus.Windows.ButtonBar
{
    public enum VisualStyle
    {
        Standard,
        Office2003,
        VS2005,
        Office2007,
        Office2010
    }
}
