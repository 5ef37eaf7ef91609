// Stand-in for Act.UI.UIDashboardManager: shows the host's Act.UI.IDashboardView.
namespace Act.UI
{
    public class UIDashboardManager
    {
        private readonly ActApplication app;

        internal UIDashboardManager(ActApplication app) { this.app = app; }

        public void ShowDashboardView() { app.ShowView("Act.UI.IDashboardView"); }
    }
}
