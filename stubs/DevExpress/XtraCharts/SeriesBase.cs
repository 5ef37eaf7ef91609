// Stands in for DevExpress.XtraCharts.SeriesBase (outside code that can't be had): the settings new series of a chart take (its series template).
namespace DevExpress.XtraCharts
{
    public class SeriesBase
    {
        public SeriesLabelBase Label { get; set; } = new SeriesLabelBase();

        /// <summary>The data members of the series' values.</summary>
        public ValueDataMemberCollection ValueDataMembers { get; } = new ValueDataMemberCollection();
    }
}
