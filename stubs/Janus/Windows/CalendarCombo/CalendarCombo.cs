// Stands in for Janus.Windows.CalendarCombo.CalendarCombo: a date picker.
namespace Janus.Windows.CalendarCombo
{
    public class CalendarCombo : System.Windows.Forms.DateTimePicker
    {
        private readonly DropDownCalendar dropDownCalendar = new DropDownCalendar();

        /// <summary>How the value is shown: the picker's Format (CustomFormat uses CustomFormat).</summary>
        public DateFormat DateFormat
        {
            get
            {
                switch (Format)
                {
                    case System.Windows.Forms.DateTimePickerFormat.Long: return DateFormat.Long;
                    case System.Windows.Forms.DateTimePickerFormat.Time: return DateFormat.Time;
                    case System.Windows.Forms.DateTimePickerFormat.Custom: return DateFormat.CustomFormat;
                    default: return DateFormat.Short;
                }
            }
            set
            {
                switch (value)
                {
                    case DateFormat.Long: Format = System.Windows.Forms.DateTimePickerFormat.Long; break;
                    case DateFormat.Time: Format = System.Windows.Forms.DateTimePickerFormat.Time; break;
                    case DateFormat.CustomFormat: Format = System.Windows.Forms.DateTimePickerFormat.Custom; break;
                    default: Format = System.Windows.Forms.DateTimePickerFormat.Short; break;
                }
            }
        }

        public DropDownCalendar DropDownCalendar
        {
            get { return dropDownCalendar; }
        }

        /// <summary>The step, in minutes, of the up-down buttons on the minutes.</summary>
        public int MinuteIncrement { get; set; } = 1;

        public bool ShowDropDown { get; set; } = true;

        /// <summary>How the value is edited; kept as set (the picker edits in place either way).</summary>
        public EditStyle EditStyle { get; set; }

        /// <summary>The look of the control; kept as set.</summary>
        public VisualStyle VisualStyle { get; set; }

        /// <summary>The border style (kept; the date picker draws its own border).</summary>
        public new BorderStyle BorderStyle { get; set; }
    }
}
