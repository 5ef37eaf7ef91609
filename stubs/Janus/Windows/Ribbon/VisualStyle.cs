// Stands in for Janus.Windows.Ribbon.VisualStyle: the look of the ribbon and its menus.
namespace Janus.Windows.Ribbon
{
    public enum VisualStyle
    {
        Office2007,
        Office2010
    }
}
