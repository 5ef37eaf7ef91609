// Stands in for DevExpress.XtraCharts.ChartControl (outside code that can't be had): a chart; keeps its series, titles,
// diagram and appearance as the code sets them (it draws nothing).
namespace DevExpress.XtraCharts
{
    public class ChartControl : System.Windows.Forms.Control
    {
        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectHotTracked;
        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectSelected;

        /// <summary>The series the chart draws.</summary>
        public SeriesCollection Series { get; } = new SeriesCollection();
        public ChartTitleCollection Titles { get; } = new ChartTitleCollection();
        /// <summary>The diagram of the chart's series (an XY diagram, as for bar series).</summary>
        public Diagram Diagram { get; set; } = new XYDiagram();
        public string PaletteName { get; set; }
        public string AppearanceNameSerializable { get; set; }
        public object DataSource { get; set; }

    }
}
