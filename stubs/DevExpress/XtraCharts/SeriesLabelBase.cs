// Stands in for DevExpress.XtraCharts.SeriesLabelBase (outside code that can't be had): the labels of a series' points.
namespace DevExpress.XtraCharts
{
    public class SeriesLabelBase
    {
        public bool LineVisible { get; set; }
        public bool Visible { get; set; } = true;
    }
}
