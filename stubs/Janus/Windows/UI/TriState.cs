// Stands in for Janus.Windows.UI.TriState: a font setting that is on, off or left as it is.
namespace Janus.Windows.UI
{
    public enum TriState
    {
        Empty,
        True,
        False
    }
}
