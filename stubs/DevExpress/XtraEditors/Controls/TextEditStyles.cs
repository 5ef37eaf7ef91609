// Stands in for DevExpress.XtraEditors.Controls.TextEditStyles: whether a button editor's text can be typed in.
namespace DevExpress.XtraEditors.Controls
{
    public enum TextEditStyles
    {
        Standard,
        DisableTextEditor,
        HideTextEditor
    }
}
