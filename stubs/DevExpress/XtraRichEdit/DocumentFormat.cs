// Stands in for DevExpress.XtraRichEdit.DocumentFormat (outside code that can't be had): the formats a rich-edit
// document is loaded from or saved to.
namespace DevExpress.XtraRichEdit
{
    public enum DocumentFormat
    {
        Undefined,
        PlainText,
        Rtf,
        Html,
        OpenXml,
        Doc,
        Mht
    }
}
