// Stands in for Microsoft.Office.Interop.Outlook.OlItemType: the kind of item Application.CreateItem makes.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType
    {
        olMailItem = 0,
        olAppointmentItem = 1
    }
}
