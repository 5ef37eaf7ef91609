// Stands in for DevExpress.XtraCharts.ChartControl (outside code that can't be had): a chart; keeps its series, titles,
// diagram and appearance as the code sets them (it draws nothing).
namespace DevExpress.XtraCharts
{
    public class ChartControl : System.Windows.Forms.Control
    {
        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectHotTracked;
        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectSelected;

        /// <summary>Raised when the chart's data source is set.</summary>
        public event System.EventHandler BoundDataChanged;

        /// <summary>The series the chart draws.</summary>
        public SeriesCollection Series { get; } = new SeriesCollection();
        public ChartTitleCollection Titles { get; } = new ChartTitleCollection();
        /// <summary>The diagram of the chart's series (an XY diagram, as for bar series).</summary>
        public Diagram Diagram { get; set; } = new XYDiagram();
        public string PaletteName { get; set; }
        public string AppearanceNameSerializable { get; set; }
        public Legend Legend { get; } = new Legend();
        public SeriesBase SeriesTemplate { get; } = new SeriesBase();

        /// <summary>The series as the designer writes them: setting it replaces the chart's series.</summary>
        public Series[] SeriesSerializable
        {
            get { return Series.ToArray(); }
            set { Series.Clear(); if (value != null) Series.AddRange(value); }
        }
        private object dataSource;

        /// <summary>The chart's data; setting it raises BoundDataChanged.</summary>
        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; BoundDataChanged?.Invoke(this, System.EventArgs.Empty); }
        }

    }
}
