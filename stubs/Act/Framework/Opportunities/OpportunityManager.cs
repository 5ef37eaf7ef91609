// Stand-in for Act.Framework.Opportunities.OpportunityManager: the opportunities of the database.
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Opportunities
{
    public class OpportunityManager
    {
        private readonly ActFramework framework;

        internal OpportunityManager(ActFramework framework) { this.framework = framework; }

        internal List<Opportunity> GetAll()
        {
            List<Opportunity> all = new List<Opportunity>();
            foreach (DataRow r in framework.Store.Table("Opportunity").Rows)
                all.Add(new Opportunity(new Record(framework.Store, "Opportunity", r)));
            return all;
        }
    }
}
