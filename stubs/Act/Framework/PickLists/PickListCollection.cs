// Stands in for Act.Framework.PickLists.PickListCollection (outside code that can't be had): the pick lists of the
// database (PickListManager.GetPickLists()); Item finds one by its name or by the field it belongs to.
using System.Collections.Generic;

namespace Act.Framework.PickLists
{
    public class PickListCollection : IEnumerable<PickList>
    {
        private readonly PickListManager manager;
        private readonly List<PickList> lists;

        internal PickListCollection(PickListManager manager, List<PickList> lists)
        {
            this.manager = manager;
            this.lists = lists;
        }

        public int Count { get { return lists.Count; } }

        /// <summary>The pick list of that name, or of that field (a field descriptor); null when there is none.</summary>
        public PickList this[object key]
        {
            get
            {
                var field = key as Act.Framework.ComponentModel.DBFieldDescriptor;
                if (field != null) return manager.GetPickList(field);
                return key == null ? null : manager.GetPickList(System.Convert.ToString(key));
            }
        }

        public IEnumerator<PickList> GetEnumerator() { return lists.GetEnumerator(); }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
