// Stands in for TXTextControl.FontUnderlineStyle (outside code that can't be had).
namespace TXTextControl
{
    public enum FontUnderlineStyle
    {
        None,
        Single,
        Doubled,
        Invisible
    }
}
