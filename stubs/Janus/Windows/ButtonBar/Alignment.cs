// Stands in for Janus.Windows.ButtonBar.Alignment: where a group's header text sits.
namespace Janus.Windows.ButtonBar
{
    public enum Alignment
    {
        Near,
        Center,
        Far
    }
}
