// Stands in for Act.Framework.Opportunities.ProductManager: the products of the database (the Product table of
// the data file, where it has one) and their fields.
using System.Collections.Generic;
using Act.Framework.ComponentModel;

namespace Act.Framework.Opportunities
{
    public class ProductManager
    {
        private readonly ActFramework framework;

        internal ProductManager(ActFramework framework)
        {
            this.framework = framework;
            // The catalogue and the product lines of the opportunities: tables made (and read from the data file) on first use.
            AddTable(framework.Store, "Product", "Name", "ItemNumber", "Type", "Price:Decimal", "Cost:Decimal", "CreateDate:DateTime", "EditDate:DateTime");
            AddTable(framework.Store, "OpportunityProduct", "Name", "ItemNumber", "Type", "ProductID:Guid", "Quantity:Decimal", "Cost:Decimal",
                     "Price:Decimal", "Discount:Decimal", "CreateDate:DateTime", "EditDate:DateTime", "OpportunityIDs");
        }

        private static void AddTable(DataStore store, string name, params string[] columns)
        {
            if (store.Table(name) != null) return;
            System.Data.DataTable t = store.Data.Tables.Add(name);
            t.Columns.Add("ID", typeof(System.Guid));
            foreach (string c in columns)
            {
                string[] p = c.Split(':');
                t.Columns.Add(p[0], p.Length > 1 ? System.Type.GetType("System." + p[1]) : typeof(string));
            }
            store.ReadRows(t);
        }

        /// <summary>The products of the catalogue, in the order of the database.</summary>
        public ProductList GetProducts()
        {
            List<Product> all = new List<Product>();
            foreach (Record r in framework.Store.Records("Product")) all.Add(new Product(r));
            return new ProductList(all);
        }

        /// <summary>The products of the catalogue (the stand-in does not sort them).</summary>
        public ProductList GetProducts(Act.Shared.Collections.SortCriteria[] sortCriteria) { return GetProducts(); }

        /// <summary>A new product of the catalogue; Update() writes it.</summary>
        public Product CreateProduct() { return new Product(new Record(framework.Store, "Product", null)); }

        /// <summary>The product lines of the opportunity (those whose OpportunityIDs hold it).</summary>
        public Act.Framework.CustomEntities.CustomEntityList<OpportunityProduct> GetOpportunityProduct(System.Guid opportunityId)
        {
            return OpportunityProductManager.Select(r => r.LinksTo("OpportunityIDs", opportunityId), null);
        }

        /// <summary>The fields of the products on opportunities (the OpportunityProduct table; none where there is no such table).</summary>
        public ProductFieldDescriptor[] GetSuperProductFieldDescriptors()
        {
            List<ProductFieldDescriptor> all = new List<ProductFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "OpportunityProduct"))
                all.Add(new ProductFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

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
