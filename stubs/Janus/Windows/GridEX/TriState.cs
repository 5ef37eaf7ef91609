// Stands in for Janus.Windows.GridEX.TriState: a font setting of a format style that is on, off or not set.
namespace Janus.Windows.GridEX
{
    public enum TriState
    {
        Empty,
        True,
        False,
        NotSet
    }
}
