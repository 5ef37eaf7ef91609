// Stands in for DevExpress.XtraCharts.DataFilterCollection (outside code that can't be had): the filters a series puts
// on the chart's data rows (all must hold).
namespace DevExpress.XtraCharts
{
    public class DataFilterCollection : System.Collections.Generic.List<DataFilter>
    {
        /// <summary>Adds a filter of that column, data type, comparison and value.</summary>
        public DataFilter Add(string columnName, string dataType, DataFilterCondition condition, object value)
        {
            DataFilter f = new DataFilter(columnName, dataType, condition, value);
            Add(f);
            return f;
        }
    }
}
