/*
 * Holds the command or the ribbon tab being dragged in the designer; only the command is readable.
 */
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    internal class DragCommandData
    {
        private CommandBase command;
        private RibbonTab tab;

        internal DragCommandData(CommandBase command)
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
            this.command = command;
        }

        /// <summary>
        /// The command stays null when the data is built from a tab.
        /// </summary>
        internal DragCommandData(RibbonTab tab)
        {
            this.tab = tab;
        }            

        public CommandBase Command
        {
            get { return command; }
        }
    }
}
