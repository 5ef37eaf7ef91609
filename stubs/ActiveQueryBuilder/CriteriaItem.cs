// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaItem (outside code that can't be had): one column line of a query's criteria list.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class CriteriaItem
    {
        public DataSource DataSource { get; set; }
        public object Aggregate { get; set; }
        public string AggregateString { get; set; } = "";
        public string AliasString { get; set; } = "";

        /// <summary>The conditions of the criterion, one per OR column (empty where none).</summary>
        public System.Collections.Generic.List<string> ConditionStrings { get; } = new System.Collections.Generic.List<string>();
        public int ConditionCount { get { return ConditionStrings.Count; } }
        public ConditionType ConditionType { get; set; }
        public string ExpressionString { get; set; } = "";
        public bool Grouping { get; set; }
        public bool Select { get; set; }
        public int SortOrder { get; set; }
        public string SortTypeString { get; set; } = "";

        /// <summary>The sort position as text (empty when the column is not sorted).</summary>
        public string SortOrderString { get { return SortOrder > 0 ? SortOrder.ToString() : ""; } }
    }
}
