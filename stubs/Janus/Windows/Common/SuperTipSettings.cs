// Stands in for Janus.Windows.Common.SuperTipSettings (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Common
{
    public class SuperTipSettings
    {
    }
}
