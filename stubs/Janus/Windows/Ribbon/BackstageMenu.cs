// Stands in for Janus.Windows.Ribbon.BackstageMenu: the ribbon's "file" tab; opened, its bar lists its
// commands (buttons and backstage tabs) down the left of the ribbon.
using System.ComponentModel;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.BackstageMenuDesigner, Janus.Windows.Ribbon.Design")]
    public class BackstageMenu : RibbonTab
    {
        private readonly RibbonItemCollection<CommandBase> commands;

        public BackstageMenu()
        {
            commands = new RibbonItemCollection<CommandBase>(this);
        }

        public RibbonItemCollection<CommandBase> Commands
        {
            get { return commands; }
        }

        /// <summary>The backstage tab whose page is shown; set by a click on it in the bar.</summary>
        [Browsable(false)]
        public BackstageTab SelectedTab { get; set; }
    }
}
