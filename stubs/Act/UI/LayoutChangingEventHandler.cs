// Stand-in for Act.UI.LayoutChangingEventHandler: a handler of ActApplicationState.LayoutChanging, which
// may cancel the change.
namespace Act.UI
{
    public delegate void LayoutChangingEventHandler(Act.UI.LayoutDesigner.LayoutFileInfo layoutFileInfo, System.ComponentModel.CancelEventArgs e);
}
