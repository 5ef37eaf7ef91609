// Stands in for Act.Framework.Lookups.OpportunityLookup (outside code that can't be had): a lookup of opportunity records by criteria.
namespace Act.Framework.Lookups
{
    public class OpportunityLookup
    {
        private readonly Criteria[] criteria;
        private readonly ActFramework framework;
        internal OpportunityLookup(Criteria[] criteria, ActFramework framework) { this.criteria = criteria; this.framework = framework; }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The opportunity records that meet the criteria (joined by their logical operators).</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities(params Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            var found = new System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity>();
            foreach (Act.Framework.Opportunities.Opportunity r in framework.Opportunities.GetAll())
                if (Criteria.MatchesAll(criteria, r.Record)) found.Add(r);
            return new Act.Framework.Opportunities.OpportunityList(found);
        }
    }
}
