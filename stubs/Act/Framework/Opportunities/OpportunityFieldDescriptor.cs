// Stands in for Act.Framework.Opportunities.OpportunityFieldDescriptor: a field of the Opportunity table.
namespace Act.Framework.Opportunities
{
    public class OpportunityFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        public OpportunityFieldDescriptor() { }

        internal OpportunityFieldDescriptor(DataStore store, string column) : base(store, "Opportunity", column) { }
    }
}
