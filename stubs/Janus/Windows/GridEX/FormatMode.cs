// Stands in for Janus.Windows.GridEX.FormatMode: how a total's value is formatted.
namespace Janus.Windows.GridEX
{
    public enum FormatMode
    {
        UseStringFormat,
        UseIFormattable,
        UseIfAttached
    }
}
