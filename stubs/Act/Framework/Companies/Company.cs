// Stand-in for Act.Framework.Companies.Company: a company record.
namespace Act.Framework.Companies
{
    public class Company : Act.Framework.MutableEntities.MutableEntity
    {
        internal Company(Record record) : base(record) { }

        public override string ToString() { return Record.Get<string>("Name", ""); }
    }
}
