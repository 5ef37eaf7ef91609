// Stand-in for Act.Framework.Opportunities.OpportunityManager: the opportunities of the database.
using System.Collections.Generic;

namespace Act.Framework.Opportunities
{
    public class OpportunityManager
    {
        private readonly ActFramework framework;

        internal OpportunityManager(ActFramework framework) { this.framework = framework; }

        internal List<Opportunity> GetAll()
        {
            List<Opportunity> all = new List<Opportunity>();
            foreach (Record r in framework.Store.Records("Opportunity"))
                all.Add(new Opportunity(r));
            return all;
        }
    }
}
