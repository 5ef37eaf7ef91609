// Stands in for Microsoft.Office.Interop.Outlook.OlBusyStatus (outside code that can't be had): how an appointment shows the time.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlBusyStatus
    {
        olFree = 0,
        olTentative = 1,
        olBusy = 2,
        olOutOfOffice = 3,
        olWorkingElsewhere = 4
    }
}
