// Stands in for Janus.Windows.CalendarCombo.DateFormat: how a CalendarCombo shows its value.
namespace Janus.Windows.CalendarCombo
{
    public enum DateFormat
    {
        Short,
        Long,
        Time,
        /// <summary>The time alone (shown as Time).</summary>
        ShortTime = Time,
        CustomFormat,
        /// <summary>The same as CustomFormat (both names are in use).</summary>
        Custom = CustomFormat
    }
}
