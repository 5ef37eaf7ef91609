// Stands in for DevExpress.XtraCharts.DataFilter (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraCharts
{
    public class DataFilter
    {
    }
}
