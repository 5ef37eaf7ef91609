// Stands in for DevExpress.XtraEditors.Controls.BorderStyles: the border an editor draws.
namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles
    {
        Default,
        NoBorder,
        Simple,
        Office2003,
        HotFlat
    }
}
