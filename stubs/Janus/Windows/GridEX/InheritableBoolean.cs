// Stands in for Janus.Windows.GridEX.InheritableBoolean: a grid setting that is on, off or taken from its owner.
namespace Janus.Windows.GridEX
{
    public enum InheritableBoolean
    {
        Default,
        True,
        False
    }
}
