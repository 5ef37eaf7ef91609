// Stands in for Janus.Windows.ExplorerBar.ExplorerBar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.ExplorerBar
{
    public class ExplorerBar : System.Windows.Forms.Panel
    {
        internal const int HeaderHeight = 25;
        private readonly ExplorerBarGroupCollection groups;

        public ExplorerBar()
        {
            groups = new ExplorerBarGroupCollection(this);
        }

        public ExplorerBarGroupCollection Groups
        {
            get { return groups; }
        }

        public AlphaMode AlphaMode { get; set; }

        /// <summary>The group whose header lies under the point; the groups are stacked, each header
        /// followed by its body while expanded.</summary>
        public ExplorerBarGroup GetGroupAt(System.Drawing.Point point)
        {
            int top = AutoScrollPosition.Y;
            foreach (ExplorerBarGroup group in groups)
            {
                if (point.Y >= top && point.Y < top + HeaderHeight && point.X >= 0 && point.X < ClientSize.Width)
                    return group;
                top += HeaderHeight + (group.Expanded ? group.ContainerHeight : 0);
            }
            return null;
        }
    }
}
