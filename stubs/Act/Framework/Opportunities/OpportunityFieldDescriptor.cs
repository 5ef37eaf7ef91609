// Stands in for Act.Framework.Opportunities.OpportunityFieldDescriptor: a field of the Opportunity table.
// Besides the table's columns, an opportunity has ACT!'s system fields (SystemFields, by the names the
// product's opportunity rows are filled under); the stand-in works their values out from the opportunity.
namespace Act.Framework.Opportunities
{
    public class OpportunityFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        internal static readonly string[] SystemFields = { "Record Manager", "Record Creator", "CREATEUSERNAME", "EDITUSERNAME",
            "CREATE_DATE", "EDIT_DATE", "ESTIMATED_CLOSE_DATE", "ACTUAL_CLOSE_DATE", "DAYS_OPEN", "PROBABILITY_OF_CLOSE",
            "WEIGHTED_TOTAL", "Total", "GROSS_MARGIN", "Private", "Access_Level", "ASSOCIATED_WITH", "PROCESS", "Contact", "Company" };

        public OpportunityFieldDescriptor() { }

        internal OpportunityFieldDescriptor(DataStore store, string column) : base(store, "Opportunity", column) { }

        /// <summary>The field's ACT! data type: ACT!'s money system fields (Total, WEIGHTED_TOTAL, GROSS_MARGIN) are Currency.</summary>
        public override Act.Framework.Database.FieldDataType ACTFieldType
        {
            get
            {
                switch (StoreColumn)
                {
                    case "Total": case "WEIGHTED_TOTAL": case "GROSS_MARGIN": return Act.Framework.Database.FieldDataType.Currency;
                    default: return base.ACTFieldType;
                }
            }
        }

        /// <summary>Filters read an opportunity's field as GetValue does.</summary>
        internal override object ValueOf(Record record) { return GetValue(new Opportunity(record)); }

        /// <summary>The field's value on an opportunity; a system field's from the opportunity itself.</summary>
        public override object GetValue(object entity)
        {
            Opportunity o = entity as Opportunity;
            if (o == null) return base.GetValue(entity);
            switch (StoreColumn)
            {
                case "Record Manager": return o.RecordManager;
                case "Record Creator": case "CREATEUSERNAME": return o.Creator;
                case "EDITUSERNAME": return o.LastEditor;
                case "CREATE_DATE": return o.CreateDate;
                case "EDIT_DATE": return o.EditDate;
                case "ESTIMATED_CLOSE_DATE": return o.EstimatedCloseDate;
                case "ACTUAL_CLOSE_DATE": return o.ActualCloseDate;
                case "DAYS_OPEN": return o.DaysOpen;
                case "PROBABILITY_OF_CLOSE": return o.Probability;
                case "WEIGHTED_TOTAL": return o.WeightedTotal;
                case "Total": return o.ProductTotal;
                case "GROSS_MARGIN": return o.GrossMargin;
                case "Private": return o.IsPrivate;
                case "Access_Level": return o.AccessType;
                case "STAGEID": return o.Stage == null ? (object)null : o.Stage.ID;
                case "MANAGERCONTACTID":
                    System.Data.DataRow user = Store.Find("User", o.RecordManagerID);
                    return user == null || user["ContactID"] is System.DBNull ? null : user["ContactID"];
                case "PROCESS": return o.Stage == null || o.Stage.Process == null ? null : o.Stage.Process.Name;
                case "Contact": case "Company":
                    // the opportunity's (first) contact, and that contact's company
                    foreach (Act.Framework.Contacts.Contact c in o.GetContacts(null)) return StoreColumn == "Contact" ? c.FullName : c.Company;
                    return null;
                case "ASSOCIATED_WITH":
                    System.Collections.Generic.List<string> names = new System.Collections.Generic.List<string>();
                    foreach (Act.Framework.Contacts.Contact c in o.GetContacts(null)) names.Add(c.FullName);
                    return string.Join(",", names.ToArray());
                default: return base.GetValue(entity);
            }
        }
    }
}
