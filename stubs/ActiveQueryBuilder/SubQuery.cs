// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.SubQuery (outside code that can't be had): a sub-query of a query.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class SubQuery : UnionGroup
    {
        public SubQuery()
        {
            ActiveUnionSubquery = new UnionSubQuery();
            Add(ActiveUnionSubquery);
        }

        /// <summary>The union part being edited.</summary>
        public UnionSubQuery ActiveUnionSubquery { get; set; }

        /// <summary>The sub-queries nested in this one.</summary>
        public System.Collections.Generic.List<SubQuery> SubQueries { get; } = new System.Collections.Generic.List<SubQuery>();
        public int SubQueryCount { get { return SubQueries.Count; } }
    }
}
