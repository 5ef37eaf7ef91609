// Stands in for Janus.Windows.Schedule.AddNewMode (outside code that can't be had): how the user adds an appointment.
namespace Janus.Windows.Schedule
{
    public enum AddNewMode
    {
        Enabled,
        AllowAddNew,
        ClickOnDate,
        Double,
        ShowEditControl,
        MarqueeSelection
    }
}
