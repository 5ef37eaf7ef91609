// Stands in for DevExpress.XtraEditors.DropDownArrowStyle (outside code that can't be had): whether a drop-down
// button shows its arrow.
namespace DevExpress.XtraEditors
{
    public enum DropDownArrowStyle
    {
        Default,
        Show,
        Hide,
        Hidden,
        SplitButton
    }
}
