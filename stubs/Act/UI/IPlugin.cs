// Stand-in for Act.UI.IPlugin: a plug-in the host loads; OnLoad gets the main window at start.
namespace Act.UI
{
    public interface IPlugin
    {
        void OnLoad(ActApplication app);
        void OnUnLoad();
    }
}
