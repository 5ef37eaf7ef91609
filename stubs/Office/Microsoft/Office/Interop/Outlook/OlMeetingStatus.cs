// Stands in for Microsoft.Office.Interop.Outlook.OlMeetingStatus (outside code that can't be had): whether an appointment is a meeting request.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlMeetingStatus
    {
        olNonMeeting = 0,
        olMeeting = 1,
        olMeetingReceived = 3,
        olMeetingCanceled = 5
    }
}
