// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.PlainTextSQLBuilder (outside code that can't be had): writes a query's SQL as plain text and says when it changed.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class PlainTextSQLBuilder : System.ComponentModel.Component
    {
        public QueryBuilder QueryBuilder { get; set; }
        public string SQL { get; set; } = "";
        public event System.EventHandler SQLUpdated;
        protected virtual void OnSQLUpdated() { SQLUpdated?.Invoke(this, System.EventArgs.Empty); }

        public PlainTextSQLBuilder() { }

        public PlainTextSQLBuilder(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public bool DynamicIndents { get; set; }
        public bool DynamicRightMargin { get; set; }
        public KeywordFormat KeywordFormat { get; set; }
    }
}
