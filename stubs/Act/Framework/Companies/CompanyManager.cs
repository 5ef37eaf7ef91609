// Stand-in for Act.Framework.Companies.CompanyManager: the companies of the database.
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Companies
{
    public class CompanyManager
    {
        private readonly ActFramework framework;

        internal CompanyManager(ActFramework framework) { this.framework = framework; }

        internal List<Company> GetAll()
        {
            List<Company> all = new List<Company>();
            foreach (DataRow r in framework.Store.Table("Company").Rows)
                all.Add(new Company(new Record(framework.Store, "Company", r)));
            return all;
        }
    }
}
