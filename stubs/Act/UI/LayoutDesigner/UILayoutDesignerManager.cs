// Stands in for Act.UI.LayoutDesigner.UILayoutDesignerManager (ActApplication.UILayoutDesignerManager): the layouts
// the detail views show. The current layout of a kind is the logged-on user's default one (preference
// "/CONTACT/DEFAULTLAYOUT", "/COMPANY/...", "/GROUP/...", "/OPPORTUNITY/...") in the workgroup's Layouts folder.
namespace Act.UI.LayoutDesigner
{
    public class UILayoutDesignerManager
    {
        private readonly ActApplication app;

        internal UILayoutDesignerManager(ActApplication app) { this.app = app; }

        public LayoutFileInfo GetCurrentLayout(LayoutType layoutType)
        {
            string record;
            switch (layoutType)
            {
                case LayoutType.CompanyLayout: record = "COMPANY"; break;
                case LayoutType.GroupLayout: record = "GROUP"; break;
                case LayoutType.OpportunityLayout:
                case LayoutType.OpportunityDetail: record = "OPPORTUNITY"; break;
                default: record = "CONTACT"; break;
            }
            Act.Framework.ActFramework framework = app.ActFramework;
            string name = framework.Preferences == null ? string.Empty : framework.Preferences.UserPreferences.GetStringValue("/" + record + "/DEFAULTLAYOUT");
            string file = string.IsNullOrEmpty(name) ? string.Empty
                : System.IO.Path.Combine(System.IO.Path.Combine(framework.SupplementalFileManager.Workgroup.Path.ToString(), "Layouts"), name);
            return new LayoutFileInfo(file, layoutType);
        }

        /// <summary>Adds the page to the tabs below the current detail view's layout.</summary>
        public void AddTabToCurrentLayout(System.Windows.Forms.TabPage page)
        {
            System.Windows.Forms.Control view = app.CurrentView;
            System.Windows.Forms.TabControl tabs = view == null ? null : view.Controls["Tabs"] as System.Windows.Forms.TabControl;
            if (tabs == null) throw new System.InvalidOperationException("The current view has no layout tabs");
            tabs.TabPages.Add(page);
        }
    }
}
