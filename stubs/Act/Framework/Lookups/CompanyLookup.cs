// Stands in for Act.Framework.Lookups.CompanyLookup (outside code that can't be had): a lookup of company records by criteria.
namespace Act.Framework.Lookups
{
    public class CompanyLookup
    {
        private readonly Criteria[] criteria;
        private readonly ActFramework framework;
        internal CompanyLookup(Criteria[] criteria, ActFramework framework) { this.criteria = criteria; this.framework = framework; }

        // An appended lookup also holds the records of the earlier one; a narrowed one holds only records of it.
        private readonly CompanyLookup earlier;
        private readonly bool narrow;
        internal CompanyLookup(Criteria[] criteria, ActFramework framework, CompanyLookup earlier, bool narrow) : this(criteria, framework) { this.earlier = earlier; this.narrow = narrow; }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The company records that meet the criteria (joined by their logical operators).</summary>
        public Act.Framework.Companies.CompanyList GetCompanies(params Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            var found = new System.Collections.Generic.List<Act.Framework.Companies.Company>();
            foreach (Act.Framework.Companies.Company r in framework.Companies.GetAll())
            {
                bool meets = Criteria.MatchesAll(criteria, r.Record);
                if (earlier != null)
                {
                    bool inEarlier = earlier.GetCompanies(null).IndexOf(r) >= 0;
                    meets = narrow ? meets && inEarlier : meets || inEarlier;
                }
                if (meets) found.Add(r);
            }
            Act.Framework.Companies.CompanyList list = new Act.Framework.Companies.CompanyList(found);
            if (sortCriteria != null && sortCriteria.Length > 0) list.Sort(sortCriteria);
            return list;
        }
    }
}
