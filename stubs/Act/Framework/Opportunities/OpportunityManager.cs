// Stand-in for Act.Framework.Opportunities.OpportunityManager: the opportunities of the database.
using System.Collections.Generic;

namespace Act.Framework.Opportunities
{
    public class OpportunityManager : Act.Framework.MutableEntities.MutableEntityManager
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
        /// <summary>The fields of the Opportunity table.</summary>
        public Act.Framework.MutableEntities.MutableEntityFieldDescriptor[] GetMutableEntityFieldDescriptors()
        {
            List<Act.Framework.MutableEntities.MutableEntityFieldDescriptor> all = new List<Act.Framework.MutableEntities.MutableEntityFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Opportunity"))
                all.Add(new OpportunityFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }
        /// <summary>The fields of the Opportunity table.</summary>
        public OpportunityFieldDescriptor[] GetFieldDescriptors() { return GetOpportunityFieldDescriptors(); }
        protected override Act.Framework.ComponentModel.DBFieldDescriptor[] FieldDescriptors() { return GetFieldDescriptors(); }
        /// <summary>The fields of the Opportunity table.</summary>
        public OpportunityFieldDescriptor[] GetOpportunityFieldDescriptors()
        {
            List<OpportunityFieldDescriptor> all = new List<OpportunityFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Opportunity"))
                all.Add(new OpportunityFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }
        public OpportunityList GetOpportunityAsOpportunityList(Opportunity opportunity) { return new OpportunityList(new[] { opportunity }); }
        /// <summary>A new opportunity; Update() writes it to the database.</summary>
        public Opportunity CreateOpportunity() { return new Opportunity(new Record(framework.Store, "Opportunity", null)); }
        /// <summary>The opportunities of the given IDs that exist, in the order of the IDs.</summary>
        public OpportunityList GetOpportunitiesByID(Act.Shared.Collections.SortCriteria[] sortCriteria, System.Guid[] ids)
        {
            List<Opportunity> found = new List<Opportunity>();
            if (ids != null)
                foreach (System.Guid id in ids)
                {
                    System.Data.DataRow r = framework.Store.Find("Opportunity", id);
                    if (r != null) found.Add(new Opportunity(new Record(framework.Store, "Opportunity", r)));
                }
            return new OpportunityList(found);
        }
    }
}
