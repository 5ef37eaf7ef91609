// Stands in for Janus.Windows.UI.VisualStyle (outside code that can't be had): the look the UI
// controls (command bars, tabs, panels) draw with.
namespace Janus.Windows.UI
{
    public enum VisualStyle
    {
        Default,
        Standard,
        Office2003,
        Office2007,
        Office2010,
        OfficeCustom,
        OfficeXP,
        OneNote2007,
        VS2005,
        VisualStudio2005,
        VS2010
    }
}
