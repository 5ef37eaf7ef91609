// Stand-in for Act.UI.UIResourceManager: shows the host's Act.UI.IHomeView.
namespace Act.UI
{
    public class UIResourceManager
    {
        private readonly ActApplication app;

        internal UIResourceManager(ActApplication app) { this.app = app; }

        public void ShowHomePage() { app.ShowView("Act.UI.IHomeView"); }
    }
}
