// Stands in for Act.Framework.Lookups.GroupLookup (outside code that can't be had): a lookup of group records by criteria.
namespace Act.Framework.Lookups
{
    public class GroupLookup
    {
        private readonly Criteria[] criteria;
        private readonly ActFramework framework;
        internal GroupLookup(Criteria[] criteria, ActFramework framework) { this.criteria = criteria; this.framework = framework; }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The group records that meet the criteria (joined by their logical operators).</summary>
        public Act.Framework.Groups.GroupList GetGroups(params Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            var found = new System.Collections.Generic.List<Act.Framework.Groups.Group>();
            foreach (Act.Framework.Groups.Group r in framework.Groups.GetAll())
                if (Criteria.MatchesAll(criteria, r.Record)) found.Add(r);
            return new Act.Framework.Groups.GroupList(found);
        }
    }
}
