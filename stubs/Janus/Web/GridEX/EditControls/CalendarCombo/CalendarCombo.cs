// Stands in for Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Web.GridEX.EditControls.CalendarCombo
{
    public class CalendarCombo : System.Windows.Forms.DateTimePicker
    {
    }
}
