// Stand-in for Act.Framework.Opportunities.Opportunity: a opportunity record.
namespace Act.Framework.Opportunities
{
    public class Opportunity : Act.Framework.MutableEntities.MutableEntity
    {
        internal Opportunity(Record record) : base(record) { }

        public override string ToString() { return Record.Get<string>("Name", ""); }
    }
}
