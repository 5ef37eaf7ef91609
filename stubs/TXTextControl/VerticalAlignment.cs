// Stands in for TXTextControl.VerticalAlignment (outside code that can't be had): where a table cell's text sits.
namespace TXTextControl
{
    public enum VerticalAlignment
    {
        Top,
        Center,
        Bottom
    }
}
