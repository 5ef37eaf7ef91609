// Stands in for the drop-down calendar of a Janus CalendarCombo (CalendarCombo.DropDownCalendar): its
// settings, kept as set.
namespace Janus.Windows.CalendarCombo
{
    public class DropDownCalendar
    {
        public string Name { get; set; }

        public VisualStyle VisualStyle { get; set; }
    }
}
