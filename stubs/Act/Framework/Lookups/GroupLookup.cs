// Stands in for Act.Framework.Lookups.GroupLookup (outside code that can't be had): a lookup of group records by criteria.
namespace Act.Framework.Lookups
{
    public class GroupLookup
    {
        private readonly Criteria[] criteria;
        private readonly ActFramework framework;
        internal GroupLookup(Criteria[] criteria, ActFramework framework) { this.criteria = criteria; this.framework = framework; }

        // An appended lookup also holds the records of the earlier one; a narrowed one holds only records of it.
        private readonly GroupLookup earlier;
        private readonly bool narrow;
        internal GroupLookup(Criteria[] criteria, ActFramework framework, GroupLookup earlier, bool narrow) : this(criteria, framework) { this.earlier = earlier; this.narrow = narrow; }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The group records that meet the criteria (joined by their logical operators).</summary>
        public Act.Framework.Groups.GroupList GetGroups(params Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            var found = new System.Collections.Generic.List<Act.Framework.Groups.Group>();
            foreach (Act.Framework.Groups.Group r in framework.Groups.GetAll())
            {
                bool meets = Criteria.MatchesAll(criteria, r.Record);
                if (earlier != null)
                {
                    bool inEarlier = earlier.GetGroups(null).IndexOf(r) >= 0;
                    meets = narrow ? meets && inEarlier : meets || inEarlier;
                }
                if (meets) found.Add(r);
            }
            Act.Framework.Groups.GroupList list = new Act.Framework.Groups.GroupList(found);
            if (sortCriteria != null && sortCriteria.Length > 0) list.Sort(sortCriteria);
            return list;
        }
    }
}
