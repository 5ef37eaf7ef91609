// Stands in for Janus.Windows.Ribbon.GalleryItem: one item of a gallery.
using System.ComponentModel;

namespace Janus.Windows.Ribbon
{
    [DesignTimeVisible(false), ToolboxItem(false)]
    public class GalleryItem : Component
    {
        private string text = "";
        internal Component owner;

        public string Text
        {
            get { return text; }
            set { text = value ?? ""; }
        }
    }
}
