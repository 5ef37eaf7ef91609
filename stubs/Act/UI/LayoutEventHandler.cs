// Stand-in for Act.UI.LayoutEventHandler: a handler of the layout events of ActApplicationState.
namespace Act.UI
{
    public delegate void LayoutEventHandler(Act.UI.LayoutDesigner.LayoutFileInfo layoutFileInfo);
}
