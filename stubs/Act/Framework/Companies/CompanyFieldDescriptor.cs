// Stands in for Act.Framework.Companies.CompanyFieldDescriptor: a field of the Company table.
namespace Act.Framework.Companies
{
    public class CompanyFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        public CompanyFieldDescriptor() { }

        internal CompanyFieldDescriptor(DataStore store, string column) : base(store, "Company", column) { }
    }
}
