// Stand-in for Act.Framework.Companies.CompanyManager: the companies of the database.
using System.Collections.Generic;

namespace Act.Framework.Companies
{
    public class CompanyManager : Act.Framework.MutableEntities.MutableEntityManager
    {
        private readonly ActFramework framework;

        internal CompanyManager(ActFramework framework) { this.framework = framework; }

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
        public Company CreateCompany() { return new Company(new Record(framework.Store, "Company", null)); }
        public CompanyList GetCompanyAsCompanyList(Company company) { return new CompanyList(new[] { company }); }
    }
}
