// Stands in for TXTextControl.StreamType (outside code that can't be had): the formats a document is loaded from or saved to.
namespace TXTextControl
{
    [System.Flags]
    public enum StreamType
    {
        RichTextFormat = 1,
        HTMLFormat = 2,
        InternalFormat = 4,
        PlainText = 8,
        MSWord = 16,
        XMLFormat = 32,
        AdobePDF = 64,
        InternalUnicodeFormat = 128,
        All = 255
    }
}
