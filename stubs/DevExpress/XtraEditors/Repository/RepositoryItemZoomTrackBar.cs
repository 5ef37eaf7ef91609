// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar (outside code that can't be had): the in-place editor settings that a bar edit item names.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemZoomTrackBar : RepositoryItem
    {
        public DevExpress.Utils.VertAlignment Alignment { get; set; }
        public bool AllowFocused { get; set; } = true;
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public int Maximum { get; set; }
        public int Middle { get; set; }
        public ScrollThumbStyle ScrollThumbStyle { get; set; }
    }
}
