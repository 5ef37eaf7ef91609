// Stands in for Janus.Windows.UI.Dock.UIPanel: a docking panel whose controls go in its InnerContainer.
namespace Janus.Windows.UI.Dock
{

    public class UIPanel : UIPanelBase
    {
        private readonly UIPanelInnerContainer innerContainer = new UIPanelInnerContainer();

        public UIPanel()
        {
            innerContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            Controls.Add(innerContainer);
        }

        public UIPanelInnerContainer InnerContainer
        {
            get { return innerContainer; }
        }
    }
}
