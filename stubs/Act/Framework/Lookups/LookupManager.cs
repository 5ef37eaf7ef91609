// Stands in for Act.Framework.Lookups.LookupManager (ActFramework.Lookups): makes lookups of contacts, companies,
// groups and opportunities from criteria; the lookup's Get... method returns the records that meet them.
namespace Act.Framework.Lookups
{
    public class LookupManager
    {
        private readonly ActFramework framework;
        internal LookupManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The criteria column of a field (a field descriptor of any table).</summary>
        public CriteriaColumn GetCriteriaColumn(object fieldDescriptor)
        {
            var field = fieldDescriptor as Act.Framework.ComponentModel.DBFieldDescriptor;
            if (field == null) throw new System.ArgumentException("Not a field descriptor", "fieldDescriptor");
            return new CriteriaColumn(field.ColumnName);
        }

        public ContactLookup LookupContactsReplace(Criteria[] criteria, bool includePrivate, bool includeUsers)
        {
            return new ContactLookup(criteria, framework);
        }

        public CompanyLookup LookupCompaniesReplace(Criteria[] criteria) { return new CompanyLookup(criteria, framework); }

        public GroupLookup LookupGroupsReplace(Criteria[] criteria) { return new GroupLookup(criteria, framework); }

        public OpportunityLookup LookupOpportunitiesReplace(Criteria[] criteria) { return new OpportunityLookup(criteria, framework); }
    }
}
