// Stands in for Act.Framework.CustomEntities.CustomSubEntityManager (outside code that can't be had): the type that the project's declarations name.
// The manager of a custom sub-table is a custom-entity manager, as in ACT!; it also finds the records attached to a parent.
namespace Act.Framework.CustomEntities
{
    public class CustomSubEntityManager<T> : CustomEntityManager<T>
    {
        public CustomSubEntityManager() { }
        internal CustomSubEntityManager(ActFramework framework, CustomEntityDescriptor descriptor) : base(framework, descriptor) { }

        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Contacts.Contact parent, Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria) { return Attached("ContactIDs", parent, filterCriteria); }
        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Companies.Company parent, Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria) { return Attached("CompanyIDs", parent, filterCriteria); }
        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Groups.Group parent, Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria) { return Attached("GroupIDs", parent, filterCriteria); }
        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Opportunities.Opportunity parent, Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria) { return Attached("OpportunityIDs", parent, filterCriteria); }

        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Contacts.Contact parent, Act.Shared.Collections.SortCriteria[] sortCriteria) { return Attached("ContactIDs", parent, null); }
        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Companies.Company parent, Act.Shared.Collections.SortCriteria[] sortCriteria) { return Attached("CompanyIDs", parent, null); }
        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Groups.Group parent, Act.Shared.Collections.SortCriteria[] sortCriteria) { return Attached("GroupIDs", parent, null); }
        public CustomEntityList<T> GetCustomSubEntities(Act.Framework.Opportunities.Opportunity parent, Act.Shared.Collections.SortCriteria[] sortCriteria) { return Attached("OpportunityIDs", parent, null); }

        private CustomEntityList<T> Attached(string links, Act.Framework.MutableEntities.MutableEntity parent, IFilterCriteria[] filterCriteria)
        {
            string id = parent == null ? null : parent.ID.ToString();
            return Select(r => id != null && (r.Get<string>(links, "") ?? "").Contains(id), filterCriteria);
        }
    }
}
