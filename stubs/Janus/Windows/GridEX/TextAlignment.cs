// Stands in for Janus.Windows.GridEX.TextAlignment (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public enum TextAlignment
    {
        Center,
        Far,
        Near,
        Default,
        Empty,
        General
    }
}
