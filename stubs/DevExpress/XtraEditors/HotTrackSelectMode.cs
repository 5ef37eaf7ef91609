// Stands in for DevExpress.XtraEditors.HotTrackSelectMode (outside code that can't be had): how a hot-tracked list item is selected.
namespace DevExpress.XtraEditors
{
    public enum HotTrackSelectMode
    {
        SelectItemOnHotTrack,
        SelectItemOnHotTrackEx,
        SelectItemOnClick
    }
}
