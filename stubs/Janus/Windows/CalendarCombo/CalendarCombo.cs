// Stands in for Janus.Windows.CalendarCombo.CalendarCombo: a date picker.
namespace Janus.Windows.CalendarCombo
{
    public class CalendarCombo : System.Windows.Forms.DateTimePicker
    {
    }
}
