// Stand-in for the explorer of Act.UI.ActApplication (ActApplication.Explorer): the main window's
// menu and command bars.
namespace Act.UI
{
    public class ActExplorer
    {
        public Act.UI.Core.CommandBarCollection CommandBarCollection { get; private set; }

        internal ActExplorer() { CommandBarCollection = new Act.UI.Core.CommandBarCollection(); }

        /// <summary>Enables or disables every menu and toolbar item that runs this command (URN).</summary>
        public void SetActButtonItemEnabled(string urn, bool enabled)
        {
            foreach (Act.UI.Core.CommandBar bar in CommandBarCollection.Bars)
                foreach (Act.UI.Core.CommandBarControl c in bar.ControlCollection)
                {
                    Act.UI.Core.CommandBarControl found = c.Find(urn);
                    if (found != null) found.Enabled = enabled;
                }
        }
    }
}
