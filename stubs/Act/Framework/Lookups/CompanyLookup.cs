// Stands in for Act.Framework.Lookups.CompanyLookup (outside code that can't be had): a lookup of company records by criteria.
namespace Act.Framework.Lookups
{
    public class CompanyLookup
    {
        private readonly Criteria[] criteria;
        private readonly ActFramework framework;
        internal CompanyLookup(Criteria[] criteria, ActFramework framework) { this.criteria = criteria; this.framework = framework; }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The company records that meet the criteria (joined by their logical operators).</summary>
        public Act.Framework.Companies.CompanyList GetCompanies(params Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            var found = new System.Collections.Generic.List<Act.Framework.Companies.Company>();
            foreach (Act.Framework.Companies.Company r in framework.Companies.GetAll())
                if (Criteria.MatchesAll(criteria, r.Record)) found.Add(r);
            return new Act.Framework.Companies.CompanyList(found);
        }
    }
}
