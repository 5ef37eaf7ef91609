// Stands in for DevExpress.XtraReports.UI.DetailBand (outside code that can't be had): the band printed once per data row.
namespace DevExpress.XtraReports.UI
{
    public class DetailBand : Band
    {
        public MultiColumn MultiColumn { get; } = new MultiColumn();

        /// <summary>Whether a record's band is kept on one page.</summary>
        public bool KeepTogether { get; set; }

        /// <summary>The fields the band's rows are sorted by.</summary>
        public GroupFieldCollection SortFields { get; } = new GroupFieldCollection();
    }
}
