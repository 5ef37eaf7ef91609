// Stands in for DevExpress.XtraCharts.DataFilter (outside code that can't be had): a column of a chart's data, how it
// compares and with what value (the chart's filter of a clicked point).
namespace DevExpress.XtraCharts
{
    public class DataFilter
    {
        public DataFilter() { }

        public DataFilter(string columnName, string dataType, DataFilterCondition condition, object value)
        {
            ColumnName = columnName; DataType = dataType; Condition = condition; Value = value;
        }

        public string ColumnName { get; set; }

        /// <summary>The full name of the column's .NET type.</summary>
        public string DataType { get; set; }
        public DataFilterCondition Condition { get; set; }
        public object Value { get; set; }
    }
}
