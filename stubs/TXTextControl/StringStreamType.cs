// Stands in for TXTextControl.StringStreamType (outside code that can't be had): the formats a document held in a
// string is loaded from.
namespace TXTextControl
{
    public enum StringStreamType
    {
        PlainText = 1,
        RichTextFormat = 8
    }
}
