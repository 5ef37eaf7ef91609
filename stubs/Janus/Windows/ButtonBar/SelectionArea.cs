// Stands in for Janus.Windows.ButtonBar.SelectionArea: which part of an item shows it is selected.
namespace Janus.Windows.ButtonBar
{
    public enum SelectionArea
    {
        Image,
        FullItem
    }
}
