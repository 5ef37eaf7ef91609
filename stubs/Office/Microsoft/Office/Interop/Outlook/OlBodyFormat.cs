// Stands in for Microsoft.Office.Interop.Outlook.OlBodyFormat: how a mail item's body is written.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlBodyFormat
    {
        olFormatUnspecified = 0,
        olFormatPlain = 1,
        olFormatHTML = 2,
        olFormatRichText = 3
    }
}
