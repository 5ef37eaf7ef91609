// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.UnionGroup (outside code that can't be had): a group of a query's UNION.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class UnionGroup : ControlOwner
    {
        private readonly System.Collections.Generic.List<ControlOwner> items = new System.Collections.Generic.List<ControlOwner>();

        /// <summary>The union parts (query parts and nested groups), in order.</summary>
        public int Count { get { return items.Count; } }
        public ControlOwner this[int index] { get { return items[index]; } }
        public void Add(ControlOwner item) { items.Add(item); }
    }
}
