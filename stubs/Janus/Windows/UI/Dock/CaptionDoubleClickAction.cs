// Stands in for Janus.Windows.UI.Dock.CaptionDoubleClickAction: what a double click on a panel's caption does.
namespace Janus.Windows.UI.Dock
{
    public enum CaptionDoubleClickAction
    {
        None,
        Maximize,
        MaximizeWithinParent,
        MaximizeToTheWholeSpace,
        MinimizeRestore,
        DockAsTabbedDocument
    }
}
