// Stand-in for Act.UI.Core.CommandBarControl: an item of a menu or command bar, known by its URN; it
// holds sub-items. The main window shows every change at once.
using System;
using System.Collections.Generic;

namespace Act.UI.Core
{
    public class CommandBarControl
    {
        public enum ItemDisplayStyle { Text, TextOnly, IconAndText, BothText, ImageAndText, TextAndIcon, ImageOnly, ImageInMenu, ImageAndTextOnly, Icon }

        /// <summary>What an item's Click runs: the item and empty event data (a Visual Basic handler may
        /// take (sender, e) or no arguments).</summary>
        public delegate void ItemClicked(object sender, EventArgs e);

        /// <summary>Raised when the item is chosen in the main window, before its command runs.</summary>
        public event ItemClicked Click;

        internal void PerformClick() { if (Click != null) Click(this, EventArgs.Empty); }

        /// <summary>Raised after any item changes, so that the main window shows it.</summary>
        internal static event EventHandler AnyChanged;

        private readonly List<CommandBarControl> subItems = new List<CommandBarControl>();
        private bool isVisible = true, enabled = true;

        internal CommandBarControl(string text, string urn) { this.text = text; Urn = urn; }

        public string Text { get { return text; } set { text = value; Changed(); } }
        internal string Urn { get; private set; }
        private string text;

        /// <summary>The command this item runs: its URN.</summary>
        public string Command { get { return Urn; } }
        public string ToolTip { get; set; }
        public bool AllowCustomization { get; set; }
        public int ControlAlignment { get; set; }
        public int ControlType { get; set; }
        public bool IsCollapsible { get; set; }
        public System.Drawing.Image LargeImage { get; set; }
        public System.Drawing.Image SmallImage { get; set; }
        /// <summary>What holds this item: the item it is a sub-item of (set by AddSubItem), or the control
        /// collection of the bar it is a top item of (plug-ins set it before they add the item there).</summary>
        public object Parent { get; set; }
        public System.Windows.Forms.Keys[] ShortcutKeys { get; set; } = new System.Windows.Forms.Keys[0];

        internal static void Changed() { if (AnyChanged != null) AnyChanged(null, EventArgs.Empty); }

        public CommandBarControl[] SubItems { get { return subItems.ToArray(); } }

        public void AddSubItem(CommandBarControl item) { item.Parent = this; subItems.Add(item); Changed(); }

        public void AddSubItem(CommandBarControl item, int position)
        {
            item.Parent = this;
            subItems.Insert(Math.Max(0, Math.Min(position, subItems.Count)), item);
            Changed();
        }

        public void RemoveSubItem(CommandBarControl item) { subItems.Remove(item); Changed(); }

        public bool IsVisible { get { return isVisible; } set { isVisible = value; Changed(); } }
        public bool Enabled { get { return enabled; } set { enabled = value; Changed(); } }
        public System.Drawing.Icon Icon { get; set; }
        public ItemDisplayStyle DisplayStyle { get; set; }
        public bool HasSeparator { get; set; }

        /// <summary>This item or the first sub-item (at any depth) with this URN.</summary>
        internal CommandBarControl Find(string urn)
        {
            if (string.Equals(Urn, urn, StringComparison.OrdinalIgnoreCase)) return this;
            foreach (CommandBarControl c in subItems)
            {
                CommandBarControl f = c.Find(urn);
                if (f != null) return f;
            }
            return null;
        }
    }
}
