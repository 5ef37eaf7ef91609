// Stands in for DevExpress.XtraGrid.Columns.OptionsColumn (outside code that can't be had).
namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowShowHide { get; set; } = true;
        public bool AllowMove { get; set; } = true;
    }
}
