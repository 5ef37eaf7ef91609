// Stands in for Janus.Windows.UI.CommandBars.CommandMergeType: how a command merges into another bar.
namespace Janus.Windows.UI.CommandBars
{
    public enum CommandMergeType
    {
        Default,
        Append,
        MergeItems
    }
}
