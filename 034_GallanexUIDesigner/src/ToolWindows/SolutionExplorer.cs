using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;

namespace Gallanex.UI.Designer.ToolWindows
{
    /// <summary>A tree of the components of the active designed document.</summary>
    public class SolutionExplorer : UserControl
    {
        private readonly TreeView _treeView;

        public SolutionExplorer()
        {
            _treeView = new TreeView();
            _treeView.Dock = DockStyle.Fill;
            Controls.Add(_treeView);
        }

        public TreeView TreeView
        {
            get { return _treeView; }
        }

        /// <summary>Lists the root and the components of <paramref name="host"/>.</summary>
        public void ShowHost(IDesignerHost host)
        {
            _treeView.Nodes.Clear();
            if (host == null || host.RootComponent == null) return;
            TreeNode root = _treeView.Nodes.Add(host.RootComponent.Site.Name);
            foreach (IComponent c in host.Container.Components)
                if (c != host.RootComponent)
                    root.Nodes.Add(c.Site.Name + " (" + c.GetType().Name + ")");
            root.Expand();
        }
    }
}
