// Stand-in for Act.Framework.Companies.CompanyManager: the companies of the database.
using System.Collections.Generic;

namespace Act.Framework.Companies
{
    public class CompanyManager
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
    }
}
