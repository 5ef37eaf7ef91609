// Stand-in for Act.UI.IView: the interface every view of ACT!'s main window implements.
namespace Act.UI
{
    public interface IView
    {
    }
}
