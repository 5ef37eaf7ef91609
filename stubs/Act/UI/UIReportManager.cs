// Stand-in for Act.UI.UIReportManager: shows the host's Act.UI.IReportListView.
namespace Act.UI
{
    public class UIReportManager
    {
        private readonly ActApplication app;

        internal UIReportManager(ActApplication app) { this.app = app; }

        public void ShowView() { app.ShowView("Act.UI.IReportListView"); }
    }
}
