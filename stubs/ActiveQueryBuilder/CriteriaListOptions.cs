// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.CriteriaListOptions (outside code that can't be had): the look of the criteria list, kept as set
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class CriteriaListOptions
    {
        public System.Drawing.Color BackColor { get; set; }
        public int ConditionColumnWidth { get; set; }
        public System.Drawing.Font CriteriaListFont { get; set; }
        public int CriteriaListHeight { get; set; }
        public int ExpressionColumnWidth { get; set; }
        public int InitialOrColumnsCount { get; set; }
        public int SortOrderColumnWidth { get; set; }
        public int SortTypeColumnWidth { get; set; }
        public bool CriteriaListVisible { get; set; }
    }
}
