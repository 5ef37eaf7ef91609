// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaList (outside code that can't be had): the columns and criteria of a query part
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class CriteriaList : System.Collections.Generic.List<CriteriaItem>
    {
        private int updates;

        public bool Updating { get { return updates > 0; } }
        public void BeginUpdate() { updates++; }
        public void EndUpdate() { if (updates > 0) updates--; }

        /// <summary>The item of that field of the data source (Nothing when none).</summary>
        public CriteriaItem FindField(DataSource datasource, string fieldName)
        {
            return Find(i => i.DataSource == datasource && i.ExpressionString == fieldName);
        }

        /// <summary>Adds an item for the field of the data source and returns it.</summary>
        public CriteriaItem AddField(DataSource datasource, string fieldName)
        {
            var item = new CriteriaItem { DataSource = datasource, ExpressionString = fieldName };
            Add(item);
            return item;
        }
    }
}
