// Stand-in for Act.Framework.Histories.HistoryList: a list of histories (a lookup's result).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Histories
{
    public class HistoryList : IEnumerable
    {
        internal readonly List<History> Items;

        internal HistoryList(IEnumerable<History> histories) { Items = new List<History>(histories); }

        public int Count { get { return Items.Count; } }

        public History this[int index] { get { return Items[index]; } }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
