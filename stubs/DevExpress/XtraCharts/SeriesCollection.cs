// Stands in for DevExpress.XtraCharts.SeriesCollection (outside code that can't be had): the series of a chart.
namespace DevExpress.XtraCharts
{
    public class SeriesCollection : System.Collections.Generic.List<Series>
    {
        /// <summary>The series of that name, or null.</summary>
        public Series this[string name] { get { return Find(s => s.Name == name); } }
    }
}
