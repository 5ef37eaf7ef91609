// Stands in for Janus.Windows.FilterEditor.TriState: a setting of the filter editor that is on, off or not set.
namespace Janus.Windows.FilterEditor
{
    public enum TriState
    {
        Empty,
        True,
        False
    }
}
