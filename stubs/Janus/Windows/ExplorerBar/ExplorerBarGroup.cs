// Stands in for Janus.Windows.ExplorerBar.ExplorerBarGroup: a group of an ExplorerBar, a header that
// opens and closes when Expandable.
using System.ComponentModel;

namespace Janus.Windows.ExplorerBar
{

    public class ExplorerBarGroup : Component
    {
        private bool expanded = true;

        public string Text { get; set; }

        public bool Expandable { get; set; } = true;

        public bool Expanded
        {
            get { return expanded; }
            set
            {
                expanded = value;
                if (ExplorerBar != null)
                    ExplorerBar.Invalidate();
            }
        }

        /// <summary>Height of the group's body while expanded.</summary>
        public int ContainerHeight { get; set; }

        public ExplorerBar ExplorerBar { get; internal set; }
    }
}
