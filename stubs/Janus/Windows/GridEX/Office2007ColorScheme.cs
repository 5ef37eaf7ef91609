// Stands in for Janus.Windows.GridEX.Office2007ColorScheme: the Office 2007 colour scheme of the grid.
namespace Janus.Windows.GridEX
{
    public enum Office2007ColorScheme
    {
        Default,
        Blue,
        Silver,
        Black,
        Custom
    }
}
