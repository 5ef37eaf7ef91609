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

        /// <summary>The manager of the products on opportunities: the OpportunityProduct table of the data file
        /// (no fields where the database has no such table).</summary>
        public Act.Framework.CustomEntities.CustomSubEntityManager<OpportunityProduct> OpportunityProductManager
        {
            get
            {
                Record definition = new Record(framework.Store, Act.Framework.CustomEntities.CustomEntityDescriptorManager.DefinitionTable, null);
                definition.Set("Name", "OpportunityProduct");
                definition.Set("DisplayName", "Opportunity Product");
                return new Act.Framework.CustomEntities.CustomSubEntityManager<OpportunityProduct>(framework, new Act.Framework.CustomEntities.CustomEntityDescriptor(definition));
            }
        }
    }
}
