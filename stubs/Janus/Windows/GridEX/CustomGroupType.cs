// Stands in for Janus.Windows.GridEX.CustomGroupType.

namespace Janus.Windows.GridEX
{
    public enum CustomGroupType
    {
        None,
        Composite
    }
}
