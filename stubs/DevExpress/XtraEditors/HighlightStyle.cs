// Stands in for DevExpress.XtraEditors.HighlightStyle (outside code that can't be had): how a list box paints its hot item.
namespace DevExpress.XtraEditors
{
    public enum HighlightStyle { Default, Standard, Skinned }
}
