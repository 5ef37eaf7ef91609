// Stands in for Janus.Windows.GridEX.OfficeColorScheme: the Office colour scheme of the grid.
namespace Janus.Windows.GridEX
{
    public enum OfficeColorScheme
    {
        Blue,
        Silver,
        Black,
        Custom,
        System,
        Gray,
        SilverGreen,
        /// <summary>The colours the grid's own format styles give.</summary>
        ObjectDefined
    }
}
