// Stands in for Act.Framework.Groups.GroupList: a list of group records (a look-up's result).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Groups
{
    public class GroupList : Act.Shared.Collections.DataList<Act.Shared.Collections.IData>
    {
        internal readonly List<Group> Items;
        internal override IList InnerList { get { return Items; } }

        public GroupList() { Items = new List<Group>(); }

        internal GroupList(IEnumerable<Group> records) { Items = new List<Group>(records); }

        public int Count { get { return Items.Count; } }

        /// <summary>Whether the list holds the record (the same record: its ID).</summary>
        public bool Contains(Group record) { return record != null && Items.Exists(x => x.ID == record.ID); }

        public Group this[int index] { get { return Items[index]; } }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
