// Stands in for DevExpress.XtraEditors.LabelAutoSizeMode (outside code that can't be had): how a label sizes to its text.
namespace DevExpress.XtraEditors
{
    public enum LabelAutoSizeMode
    {
        None,
        Horizontal,
        Vertical
    }
}
