// Stands in for Janus.Windows.TimeLine.Timescale (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public enum Timescale
    {
        None
    }
}
