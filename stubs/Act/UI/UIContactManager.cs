// Stand-in for Act.UI.UIContactManager: shows the contact views.
namespace Act.UI
{
    public class UIContactManager
    {
        private readonly ActApplication app;

        internal UIContactManager(ActApplication app) { this.app = app; }

        public void ShowDetailView() { app.ShowView("Act.UI.IContactDetailView"); }
        public void ShowListView() { app.ShowView("Act.UI.IContactListView"); }
    }
}
