// Stands in for TXTextControl.HorizontalAlignment (outside code that can't be had).
namespace TXTextControl
{
    public enum HorizontalAlignment
    {
        Left,
        Right,
        Center,
        Justify
    }
}
