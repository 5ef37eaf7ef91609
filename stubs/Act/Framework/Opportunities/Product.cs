// Stands in for Act.Framework.Opportunities.Product: a product of the catalogue, a row of the Product table
// (ProductManager.GetProducts): name, item number, price and cost.
namespace Act.Framework.Opportunities
{
    public class Product : Act.Shared.Collections.IData
    {
        internal readonly Record Record;
        internal Product(Record record) { Record = record; }

        public System.Guid ID { get { return Record.ID; } }
        public string Name { get { return Record.Get<string>("Name", ""); } set { Record.Set("Name", value); } }
        public string ItemNumber { get { return Record.Get<string>("ItemNumber", ""); } set { Record.Set("ItemNumber", value); } }
        public decimal Price { get { return Record.Get<decimal>("Price", 0m); } set { Record.Set("Price", value); } }
        public decimal Cost { get { return Record.Get<decimal>("Cost", 0m); } set { Record.Set("Cost", value); } }
        public System.DateTime CreateDate { get { return Record.Get("CreateDate", System.DateTime.MinValue); } }
        public System.DateTime EditDate { get { return Record.Get("EditDate", System.DateTime.MinValue); } }

        /// <summary>Writes the product to the database.</summary>
        public void Update()
        {
            if (Record.Row == null) Record.Set("CreateDate", System.DateTime.Now);
            Record.Set("EditDate", System.DateTime.Now);
            Record.Update();
        }

        public override string ToString() { return Name; }
    }
}
