// Stands in for Act.Framework.Lookups.OpportunityLookup (outside code that can't be had): a lookup of opportunity records by criteria.
namespace Act.Framework.Lookups
{
    public class OpportunityLookup
    {
        private readonly Criteria[] criteria;
        private readonly ActFramework framework;
        internal OpportunityLookup(Criteria[] criteria, ActFramework framework) { this.criteria = criteria; this.framework = framework; }

        // An appended lookup also holds the records of the earlier one; a narrowed one holds only records of it.
        private readonly OpportunityLookup earlier;
        private readonly bool narrow;
        internal OpportunityLookup(Criteria[] criteria, ActFramework framework, OpportunityLookup earlier, bool narrow) : this(criteria, framework) { this.earlier = earlier; this.narrow = narrow; }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The opportunity records that meet the criteria (joined by their logical operators).</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities(params Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            var found = new System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity>();
            foreach (Act.Framework.Opportunities.Opportunity r in framework.Opportunities.GetAll())
            {
                bool meets = Criteria.MatchesAll(criteria, r.Record);
                if (earlier != null)
                {
                    bool inEarlier = earlier.GetOpportunities(null).IndexOf(r) >= 0;
                    meets = narrow ? meets && inEarlier : meets || inEarlier;
                }
                if (meets) found.Add(r);
            }
            Act.Framework.Opportunities.OpportunityList list = new Act.Framework.Opportunities.OpportunityList(found);
            if (sortCriteria != null && sortCriteria.Length > 0) list.Sort(sortCriteria);
            return list;
        }
    }
}
