// Stands in for Act.Framework.Opportunities.ProductList: the products of the catalogue (ProductManager.GetProducts),
// a DataList callers walk or cast to DataList.
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Opportunities
{
    public class ProductList : Act.Shared.Collections.DataList<Product>
    {
        internal readonly List<Product> Items;
        internal override IList InnerList { get { return Items; } }

        internal ProductList(IEnumerable<Product> records) { Items = new List<Product>(records); }

        public new IEnumerator<Product> GetEnumerator() { return Items.GetEnumerator(); }
    }
}
