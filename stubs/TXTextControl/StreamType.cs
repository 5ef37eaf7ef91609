// Stands in for TXTextControl.StreamType (outside code that can't be had): the formats a document is loaded from or
// saved to. The values are the flags FileHandler casts from integers (2 template, 4 HTML, 8 RTF, 16 ANSI text, 64 Word,
// 128 XML, 512 PDF; 1023 every format); a value of several flags lets the user pick one of them.
namespace TXTextControl
{
    [System.Flags]
    public enum StreamType
    {
        PlainText = 1,
        InternalFormat = 2,
        HTMLFormat = 4,
        RichTextFormat = 8,
        PlainAnsiText = 16,
        InternalUnicodeFormat = 32,
        MSWord = 64,
        XMLFormat = 128,
        CascadingStylesheet = 256,
        AdobePDF = 512,
        All = 1023
    }
}
