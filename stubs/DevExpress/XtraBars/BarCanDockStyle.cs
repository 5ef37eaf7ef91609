// Stands in for DevExpress.XtraBars.BarCanDockStyle (outside code that can't be had): the sides of its form a
// tool bar may dock to (flags).
namespace DevExpress.XtraBars
{
    [System.Flags]
    public enum BarCanDockStyle
    {
        Top = 1,
        Bottom = 2
    }
}
