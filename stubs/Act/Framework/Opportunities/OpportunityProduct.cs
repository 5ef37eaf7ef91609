// Stands in for Act.Framework.Opportunities.OpportunityProduct: a product line of an opportunity, a row of the
// OpportunityProduct table (ProductManager.OpportunityProductManager makes them): the product's name, item number
// and ID, quantity, cost, price and discount (a percentage); the opportunities it is on are its OpportunityIDs.
namespace Act.Framework.Opportunities
{
    public class OpportunityProduct : Act.Framework.CustomEntities.CustomSubEntity
    {
        protected internal OpportunityProduct(Act.Framework.CustomEntities.CustomSubEntityInitializationState state) : base(state)
        {
            if (Record.Row == null) { Record.Set("CreateDate", System.DateTime.Now); Record.Set("EditDate", System.DateTime.Now); }
        }

        public string Name { get { return Record.Get<string>("Name", ""); } set { Record.Set("Name", value); } }
        public string ItemNumber { get { return Record.Get<string>("ItemNumber", ""); } set { Record.Set("ItemNumber", value); } }
        public string Type { get { return Record.Get<string>("Type", ""); } set { Record.Set("Type", value); } }
        public System.Guid ProductID { get { return Record.Get("ProductID", System.Guid.Empty); } set { Record.Set("ProductID", value); } }
        public decimal Quantity { get { return Record.Get<decimal>("Quantity", 0m); } set { Record.Set("Quantity", value); } }
        public decimal Cost { get { return Record.Get<decimal>("Cost", 0m); } set { Record.Set("Cost", value); } }
        public decimal Price { get { return Record.Get<decimal>("Price", 0m); } set { Record.Set("Price", value); } }

        /// <summary>The discount, a percentage of the price.</summary>
        public decimal Discount { get { return Record.Get<decimal>("Discount", 0m); } set { Record.Set("Discount", value); } }

        /// <summary>The price less the discount.</summary>
        public decimal DiscountPrice
        {
            get { return System.Math.Round(Price * (100m - Discount) / 100m, 2); }
            set { Discount = Price == 0m ? 0m : System.Math.Round((Price - value) * 100m / Price, 4); }
        }

        /// <summary>The extended amount: quantity times the discounted price.</summary>
        public decimal Total { get { return System.Math.Round(Quantity * DiscountPrice, 2); } }

        /// <summary>The opportunity the line is on (the first of its OpportunityIDs).</summary>
        public System.Guid OpportunityID
        {
            get
            {
                string ids = Record.Get<string>("OpportunityIDs", "");
                string first = ids.Split(',')[0].Trim();
                return first.Length == 0 ? System.Guid.Empty : new System.Guid(first);
            }
        }

        public System.DateTime CreateDate { get { return Record.Get("CreateDate", System.DateTime.MinValue); } }
        public System.DateTime EditDate { get { return Record.Get("EditDate", System.DateTime.MinValue); } }
    }
}
