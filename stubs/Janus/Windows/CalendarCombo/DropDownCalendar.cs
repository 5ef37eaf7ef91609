// Stands in for the drop-down calendar of a Janus CalendarCombo (CalendarCombo.DropDownCalendar): its
// settings, kept as set.
namespace Janus.Windows.CalendarCombo
{
    public class DropDownCalendar
    {
        public string Name { get; set; }

        public VisualStyle VisualStyle { get; set; }

        /// <summary>The first month the drop-down shows.</summary>
        public System.DateTime FirstMonth { get; set; }

        /// <summary>Whether the drop-down is showing.</summary>
        public bool Visible { get; set; }
    }
}
