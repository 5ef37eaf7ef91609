// Stands in for DevExpress.XtraBars.PopupMenu (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class PopupMenu : System.ComponentModel.Component
    {
        public PopupMenu() { }

        /// <summary>A menu of the manager's form.</summary>
        public PopupMenu(BarManager manager) { this.manager = manager; }

        private readonly BarManager manager;
    }
}
