// Stand-in for the explorer of Act.UI.ActApplication (ActApplication.Explorer): the main window's
// menu and command bars.
namespace Act.UI
{
    public class ActExplorer
    {
        public Act.UI.Core.CommandBarCollection CommandBarCollection { get; private set; }

        internal ActExplorer() { CommandBarCollection = new Act.UI.Core.CommandBarCollection(); }
    }
}
