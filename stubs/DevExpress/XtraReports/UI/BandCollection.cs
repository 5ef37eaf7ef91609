// Stands in for DevExpress.XtraReports.UI.BandCollection (outside code that can't be had): the bands of a report;
// a band added here gets the report as its parent.
namespace DevExpress.XtraReports.UI
{
    public class BandCollection : System.Collections.ObjectModel.Collection<Band>
    {
        private readonly XRControl owner;

        public BandCollection() { }
        public BandCollection(XRControl owner) { this.owner = owner; }

        public void AddRange(Band[] bands) { foreach (var b in bands) Add(b); }

        /// <summary>The first band of a kind (null when there is none).</summary>
        public Band this[BandKind kind]
        {
            get
            {
                foreach (Band b in this)
                    if (KindOf(b) == kind) return b;
                return null;
            }
        }

        private static BandKind KindOf(Band b)
        {
            if (b is DetailBand) return BandKind.Detail;
            if (b is DetailReportBand) return BandKind.DetailReport;
            if (b is GroupHeaderBand) return BandKind.GroupHeader;
            if (b is GroupFooterBand) return BandKind.GroupFooter;
            if (b is ReportHeaderBand) return BandKind.ReportHeader;
            if (b is TopMarginBand) return BandKind.TopMargin;
            if (b is BottomMarginBand) return BandKind.BottomMargin;
            if (b is ReportFooterBand) return BandKind.ReportFooter;
            return BandKind.PageHeader;
        }

        protected override void InsertItem(int index, Band item)
        {
            if (item != null && owner != null) item.Parent = owner;
            base.InsertItem(index, item);
        }

        /// <summary>The band of that name (null when there is none).</summary>
        public Band this[string name]
        {
            get
            {
                foreach (Band b in this)
                    if (b.Name == name) return b;
                return null;
            }
        }
    }
}
