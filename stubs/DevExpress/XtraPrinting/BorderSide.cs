// Stands in for DevExpress.XtraPrinting.BorderSide (outside code that can't be had): the sides of a control that have a border.
namespace DevExpress.XtraPrinting
{
    [System.Flags]
    public enum BorderSide
    {
        None = 0,
        Left = 1,
        Top = 2,
        Right = 4,
        Bottom = 8,
        All = 15
    }
}
