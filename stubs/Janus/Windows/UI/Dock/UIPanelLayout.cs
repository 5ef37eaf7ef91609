// Stands in for Janus.Windows.UI.Dock.UIPanelLayout: a saved panel layout.
namespace Janus.Windows.UI.Dock
{

    public class UIPanelLayout
    {
        /// <summary>The time the layout last took the panels' state.</summary>
        public System.DateTime Updated { get; private set; }

        /// <summary>Takes the panels' current state into the layout.</summary>
        public void Update()
        {
            Updated = System.DateTime.Now;
        }
    }
}
