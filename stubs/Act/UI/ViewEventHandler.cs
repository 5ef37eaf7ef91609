// Stand-in for Act.UI.ViewEventHandler: the handler of a view event.
namespace Act.UI
{
    public delegate void ViewEventHandler(object sender, ViewEventArgs e);
}
