// Stands in for DevExpress.XtraCharts.DataFilterCondition (outside code that can't be had): how a data filter compares
// a column with its value.
namespace DevExpress.XtraCharts
{
    public enum DataFilterCondition { Equal, NotEqual, Greater, GreaterOrEqual, Less, LessOrEqual }
}
