// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.DatasourceGroup (outside code that can't be had): the tables of one FROM clause.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class DatasourceGroup : ControlOwner
    {
        private readonly System.Collections.Generic.List<ControlOwner> items = new System.Collections.Generic.List<ControlOwner>();

        /// <summary>The data sources and nested groups, in order.</summary>
        public int Count { get { return items.Count; } }
        public ControlOwner this[int index] { get { return items[index]; } }
        public void Add(ControlOwner item) { items.Add(item); }

        public System.Collections.Generic.List<Link> Links { get; } = new System.Collections.Generic.List<Link>();
        public int LinkCount { get { return Links.Count; } }
    }
}
