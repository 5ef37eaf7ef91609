// Stands in for Act.Framework.Opportunities.ProductFieldDescriptor: a field of the Product table.
namespace Act.Framework.Opportunities
{
    public class ProductFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        public ProductFieldDescriptor() { }

        internal ProductFieldDescriptor(DataStore store, string column) : base(store, "Product", column) { }
    }
}
