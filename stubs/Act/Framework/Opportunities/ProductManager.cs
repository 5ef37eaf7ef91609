// Stands in for Act.Framework.Opportunities.ProductManager: the products of the database (the Product table of
// the data file, where it has one) and their fields.
using System.Collections.Generic;
using Act.Framework.ComponentModel;

namespace Act.Framework.Opportunities
{
    public class ProductManager
    {
        private readonly ActFramework framework;

        internal ProductManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The fields of the Product table (none where the database has no products table).</summary>
        public DBFieldDescriptor[] GetFieldDescriptors()
        {
            List<DBFieldDescriptor> all = new List<DBFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Product"))
                all.Add(new ProductFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }
    }
}
