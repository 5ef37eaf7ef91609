// Stands in for Janus.Windows.UI.CommandBars.FrequencyMode: whether a menu command shows only when used often.
namespace Janus.Windows.UI.CommandBars
{
    public enum FrequencyMode
    {
        Default,
        Always,
        Infrequent
    }
}
