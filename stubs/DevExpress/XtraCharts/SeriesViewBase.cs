// Stands in for DevExpress.XtraCharts.SeriesViewBase (outside code that can't be had): a series' view (bar, pie, ...); its text is the view type's name.
namespace DevExpress.XtraCharts
{
    public class SeriesViewBase
    {
        public SeriesViewBase(ViewType viewType) { ViewType = viewType; }

        public ViewType ViewType { get; }

        /// <summary>The view's type name, e.g. BarSeriesView.</summary>
        public string TypeNameSerializable { get { return ViewType + "SeriesView"; } }

        public override string ToString() { return ViewType.ToString(); }
    }
}
