// Stands in for Janus.Windows.Common.VisualStyle: the look of a control.
namespace Janus.Windows.Common
{
    public enum VisualStyle
    {
        Standard,
        Office2003,
        Office2007,
        Office2010,
        VS2005
    }
}
