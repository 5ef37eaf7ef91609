// Stands in for Janus.Windows.Ribbon.Office2007ColorScheme: the colour scheme of the ribbon's menus.
namespace Janus.Windows.Ribbon
{
    public enum Office2007ColorScheme
    {
        Default,
        Black,
        Silver,
        Blue
    }
}
