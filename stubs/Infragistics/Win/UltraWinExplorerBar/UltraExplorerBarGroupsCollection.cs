// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroupsCollection: the bar's groups,
// found by index or key (keys compare without regard to case, as the callers' keys do).
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarGroupsCollection : IEnumerable
    {
        private readonly List<UltraExplorerBarGroup> groups = new List<UltraExplorerBarGroup>();
        private readonly UltraExplorerBar owner;

        internal UltraExplorerBarGroupsCollection(UltraExplorerBar owner) { this.owner = owner; }

        public int Count { get { return groups.Count; } }

        public UltraExplorerBarGroup this[int index] { get { return groups[index]; } }

        public UltraExplorerBarGroup this[string key]
        {
            get
            {
                int i = IndexOf(key);
                if (i < 0) throw new ArgumentException("No group with the key " + key, "key");
                return groups[i];
            }
        }

        public UltraExplorerBarGroup Add(UltraExplorerBarGroup group)
        {
            if (group.Key != null && Exists(group.Key))
                throw new ArgumentException("A group with the key " + group.Key + " exists already.");
            group.Owner = owner;
            groups.Add(group);
            owner.LayoutGroups();
            return group;
        }

        public UltraExplorerBarGroup Add(string key, string text)
        {
            return Add(new UltraExplorerBarGroup(key, text));
        }

        public bool Exists(string key) { return IndexOf(key) >= 0; }

        public int IndexOf(string key)
        {
            return groups.FindIndex(g => string.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase));
        }

        public int IndexOf(UltraExplorerBarGroup group) { return groups.IndexOf(group); }

        public void RemoveAt(int index)
        {
            groups[index].Owner = null;
            groups.RemoveAt(index);
            owner.LayoutGroups();
        }

        public void Remove(UltraExplorerBarGroup group)
        {
            int i = groups.IndexOf(group);
            if (i >= 0) RemoveAt(i);
        }

        public IEnumerator GetEnumerator() { return groups.GetEnumerator(); }
    }
}
