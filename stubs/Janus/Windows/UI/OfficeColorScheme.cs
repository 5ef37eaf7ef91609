// Stands in for Janus.Windows.UI.OfficeColorScheme: the colour scheme of the Office 2003 style.
namespace Janus.Windows.UI
{
    public enum OfficeColorScheme
    {
        Blue,
        Silver,
        Black,
        Custom,
        Gray,
        Office2007,
        White,
        System,
        Default
    }
}
