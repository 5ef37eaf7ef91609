// Stands in for Janus.Windows.CalendarCombo.VisualStyle: the look of a CalendarCombo's drop-down calendar.
namespace Janus.Windows.CalendarCombo
{
    public enum VisualStyle
    {
        Standard,
        Office2003,
        Office2007,
        Office2010,
        VS2005,
        Office2000
    }
}
