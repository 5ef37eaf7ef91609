// Stands in for DevExpress.XtraCharts.SeriesPoint (outside code that can't be had): one point of a series, its
// argument and values.
namespace DevExpress.XtraCharts
{
    public class SeriesPoint
    {
        public SeriesPoint() { }

        public SeriesPoint(object argument, params double[] values) { Argument = argument == null ? "" : argument.ToString(); Values = values; }

        /// <summary>The point's argument, as text.</summary>
        public string Argument { get; set; }
        public double[] Values { get; set; } = new double[0];
    }
}
