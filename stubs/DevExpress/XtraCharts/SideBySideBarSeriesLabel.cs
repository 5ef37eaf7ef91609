// Stands in for DevExpress.XtraCharts.SideBySideBarSeriesLabel (outside code that can't be had): the labels of bar series' points.
namespace DevExpress.XtraCharts
{
    public class SideBySideBarSeriesLabel : SeriesLabelBase, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }
}
