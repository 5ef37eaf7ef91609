// Stands in for Janus.Windows.Common.InheritableBoolean: a setting that is on, off or taken from its owner.
namespace Janus.Windows.Common
{
    public enum InheritableBoolean
    {
        Default,
        True,
        False
    }
}
