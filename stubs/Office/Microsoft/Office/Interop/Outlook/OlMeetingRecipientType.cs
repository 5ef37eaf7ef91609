// Stands in for Microsoft.Office.Interop.Outlook.OlMeetingRecipientType (outside code that can't be had): how a recipient takes part in a meeting.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlMeetingRecipientType
    {
        olOrganizer = 0,
        olRequired = 1,
        olOptional = 2,
        olResource = 3
    }
}
