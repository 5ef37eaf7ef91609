// Stands in for Janus.Windows.ButtonBar.ButtonBarItem: a button of a ButtonBarGroup.
using System.ComponentModel;

namespace Janus.Windows.ButtonBar
{
    public class ButtonBarItem : Component
    {
        public ButtonBarItem()
            : this("")
        {
        }

        public ButtonBarItem(string text)
        {
            Text = text;
        }

        public string Key { get; set; }

        public string Text { get; set; }

        public string ToolTipText { get; set; }

        /// <summary>The item's picture (drawn beside its text).</summary>
        public System.Drawing.Image Image { get; set; }

        /// <summary>The item's icon.</summary>
        public System.Drawing.Icon Icon { get; set; }

        public ButtonBarGroup Group { get; internal set; }

        public ButtonBar ButtonBar
        {
            get { return Group == null ? null : Group.ButtonBar; }
        }

        public int Index
        {
            get { return Group == null ? -1 : Group.Items.IndexOf(this); }
        }
    }
}
