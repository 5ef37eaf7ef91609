// Stands in for Janus.Windows.Common.OfficeColorScheme: the colour scheme a super tip is drawn in.
namespace Janus.Windows.Common
{
    public enum OfficeColorScheme
    {
        Blue,
        Silver,
        Black,
        Custom,
        Gray
    }
}
