// Stands in for DevExpress.XtraPivotGrid.PivotGridOptionsView (outside code that can't be had): what a pivot grid shows.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridOptionsView
    {
        public bool ShowFilterHeaders { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowDataHeaders { get; set; } = true;
        public bool ShowRowHeaders { get; set; } = true;
        public bool ShowTotalsForSingleValues { get; set; }
        public bool ShowFilterSeparatorBar { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public PivotShowButtonModeEnum ShowButtonMode { get; set; }
        public PivotRowTotalsLocation RowTotalsLocation { get; set; }
    }
}
