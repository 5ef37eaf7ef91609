// Stand-in for Act.Framework.Companies.CompanyManager: the companies of the database.
using System.Collections.Generic;

namespace Act.Framework.Companies
{
    public class CompanyManager : Act.Framework.MutableEntities.MutableEntityManager
    {
        private readonly ActFramework framework;

        internal CompanyManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The company field of the real name (TBL_COMPANY.COLUMN or the column); an error when there is none and throwIfNotFound.</summary>
        public CompanyFieldDescriptor GetCompanyFieldDescriptor(string realName, bool throwIfNotFound) { return (CompanyFieldDescriptor)GetMutableEntityFieldDescriptor(realName, throwIfNotFound); }

        /// <summary>The company field of the name, read as the name type says.</summary>
        public CompanyFieldDescriptor GetCompanyFieldDescriptor(string name, Act.Framework.MutableEntities.FieldNameType nameType) { return (CompanyFieldDescriptor)GetMutableEntityFieldDescriptor(name, nameType); }

        /// <summary>The companies the contact belongs to through its fields: the one its Company field names.</summary>
        public CompanyList GetContactDynamicCompanyMembership(Act.Framework.Contacts.Contact contact, Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            List<Company> found = new List<Company>();
            if (contact != null && contact.Company.Length > 0)
                foreach (Company c in GetAll())
                    if (string.Equals(c.Name, contact.Company, System.StringComparison.OrdinalIgnoreCase)) found.Add(c);
            return new CompanyList(found);
        }

        /// <summary>The companies of the list that are tagged in it, in the order of the sort criteria.</summary>
        public CompanyList GetTaggedCompanies(Act.Shared.Collections.SortCriteria[] sortCriteria, CompanyList list)
        {
            if (list == null) throw new System.ArgumentNullException("list");
            return new CompanyList(Act.Shared.Collections.TaggedItemCollection.Tagged(list.Items, list.TaggedItems, sortCriteria));
        }

        /// <summary>All companies, in the order of the database.</summary>
        public CompanyList GetCompanies(Act.Shared.Collections.SortCriteria[] sortCriteria = null) { return new CompanyList(GetAll()); }

        internal List<Company> GetAll()
        {
            List<Company> all = new List<Company>();
            foreach (Record r in framework.Store.Records("Company"))
                all.Add(new Company(r));
            return all;
        }

        /// <summary>The fields of the Company table.</summary>
        public CompanyFieldDescriptor[] GetFieldDescriptors() { return GetCompanyFieldDescriptors(); }
        protected override Act.Framework.ComponentModel.DBFieldDescriptor[] FieldDescriptors() { return GetFieldDescriptors(); }

        /// <summary>The fields of the Company table.</summary>
        public CompanyFieldDescriptor[] GetCompanyFieldDescriptors()
        {
            List<CompanyFieldDescriptor> all = new List<CompanyFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Company"))
                all.Add(new CompanyFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

        /// <summary>The companies of the given IDs that exist, in the order of the IDs.</summary>
        public CompanyList GetCompaniesByID(Act.Shared.Collections.SortCriteria[] sortCriteria, System.Guid[] ids)
        {
            List<Company> found = new List<Company>();
            if (ids != null)
                foreach (System.Guid id in ids)
                {
                    System.Data.DataRow r = framework.Store.Find("Company", id);
                    if (r != null) found.Add(new Company(new Record(framework.Store, "Company", r)));
                }
            return new CompanyList(found);
        }

        /// <summary>A new company; Update() writes it to the database.</summary>
        /// <summary>The companies the contact is linked to (their ContactIDs hold it).</summary>
        public CompanyList GetCompaniesByStaticContact(Act.Framework.Contacts.Contact contact) { return GetCompaniesByStaticContact(contact, null); }
        public CompanyList GetCompaniesByStaticContact(Act.Framework.Contacts.Contact contact, Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            List<Company> found = new List<Company>();
            if (contact != null)
                foreach (Company c in GetAll()) if (c.Record.LinksTo("ContactIDs", contact.ID)) found.Add(c);
            return new CompanyList(found);
        }

        /// <summary>Deletes the company's record from the database.</summary>
        public void DeleteCompany(Company company) { DeleteMutableEntity(company); }

        public Company CreateCompany() { return new Company(new Record(framework.Store, "Company", null)); }
        public CompanyList GetCompanyAsCompanyList(Company company) { return new CompanyList(new[] { company }); }
    }
}
