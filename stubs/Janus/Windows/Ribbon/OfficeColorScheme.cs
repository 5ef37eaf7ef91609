// Stands in for Janus.Windows.Ribbon.OfficeColorScheme: the Office colour scheme a ribbon is drawn in;
// Custom takes the ribbon's OfficeCustomColor.
namespace Janus.Windows.Ribbon
{
    public enum OfficeColorScheme
    {
        Blue,
        Silver,
        Black,
        Custom
    }
}
