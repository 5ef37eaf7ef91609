// Stands in for Janus.Windows.GridEX.VisualStyle (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public enum VisualStyle
    {
        General,
        Office2000,
        Office2003,
        Office2007,
        Office2010,
        OfficeCustom,
        OfficeXP,
        OneNote2007,
        Simple,
        Standard,
        VS2005,
        Windows7,
        XP,
        MultipleDocument
    }
}
