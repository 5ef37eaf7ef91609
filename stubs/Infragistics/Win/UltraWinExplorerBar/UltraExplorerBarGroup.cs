// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup: one group (button) of the
// explorer bar, with its key, text, tag, visibility and the container that holds its controls.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarGroup
    {
        private string text = "";
        private bool visible = true;

        public UltraExplorerBarGroup() { }

        public UltraExplorerBarGroup(string key, string text)
        {
            Key = key;
            this.text = text ?? "";
        }

        public string Key { get; set; }
        public object Tag { get; set; }
        public UltraExplorerBarGroupSettings Settings { get; } = new UltraExplorerBarGroupSettings();
        internal UltraExplorerBar Owner { get; set; }

        public string Text
        {
            get { return text; }
            set { text = value ?? ""; Owner?.LayoutGroups(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Owner?.LayoutGroups(); }
        }

        /// <summary>Whether the group's header is shown in the bar (visible and owned).</summary>
        public bool IsInView { get { return visible && Owner != null; } }

        /// <summary>The panel that holds the group's controls.</summary>
        public System.Windows.Forms.Control Container { get; } = new System.Windows.Forms.Panel { Dock = System.Windows.Forms.DockStyle.Fill };

        public int Index { get { return Owner == null ? -1 : Owner.Groups.IndexOf(this); } }

        public override string ToString() { return text; }
    }
}
