// Stands in for Janus.Windows.ButtonBar.ButtonBarGroup: a group of items of a ButtonBar.
using System.ComponentModel;

namespace Janus.Windows.ButtonBar
{
    public class ButtonBarGroup : Component
    {
        private readonly ButtonBarItemCollection items;

        public ButtonBarGroup()
            : this("")
        {
        }

        public ButtonBarGroup(string text)
        {
            Text = text;
            items = new ButtonBarItemCollection(this);
        }

        public string Key { get; set; }

        public string Text { get; set; }

        /// <summary>Where the group's header text sits.</summary>
        public Alignment TextAlignment { get; set; }

        public ButtonBarItemCollection Items
        {
            get { return items; }
        }

        public ButtonBar ButtonBar { get; internal set; }

        public int Index
        {
            get { return ButtonBar == null ? -1 : ButtonBar.Groups.IndexOf(this); }
        }
    }
}
