// Stand-in for the control collection of an Act.UI.Core.CommandBar: its top items; an item of any depth
// is found by URN.
using System.Collections;
using System.Collections.Generic;

namespace Act.UI.Core
{
    public class CommandBarControlCollection : IEnumerable
    {
        internal readonly List<CommandBarControl> Items = new List<CommandBarControl>();

        internal CommandBarControlCollection() { }

        /// <summary>The item with this URN at any depth, or null.</summary>
        public CommandBarControl this[string urn]
        {
            get
            {
                foreach (CommandBarControl c in Items)
                {
                    CommandBarControl f = c.Find(urn);
                    if (f != null) return f;
                }
                return null;
            }
        }

        /// <summary>Whether an item with this URN is on the bar, at any depth.</summary>
        public bool Contains(string urn) { return this[urn] != null; }

        public void Add(CommandBarControl c) { Items.Add(c); CommandBarControl.Changed(); }

        /// <summary>Removes a top item, or an item of any depth from its parent.</summary>
        public void Remove(CommandBarControl c)
        {
            if (Items.Remove(c)) CommandBarControl.Changed();
            else if (c != null && c.Parent is CommandBarControl) ((CommandBarControl)c.Parent).RemoveSubItem(c);
        }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
