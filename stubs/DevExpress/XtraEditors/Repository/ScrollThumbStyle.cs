// Stands in for DevExpress.XtraEditors.Repository.ScrollThumbStyle (outside code that can't be had): the shape of a track bar's thumb.
namespace DevExpress.XtraEditors.Repository
{
    public enum ScrollThumbStyle
    {
        Rectangle,
        ArrowDownRight
    }
}
