// Stands in for Janus.Windows.UI.InheritableBoolean: a command-bar setting that is on, off or taken from its owner.
namespace Janus.Windows.UI
{
    public enum InheritableBoolean
    {
        Default,
        True,
        False
    }
}
