// Stands in for DevExpress.XtraEditors.Controls.EditorButtonImageOptions: an editor button's image settings (the type the designer's code names).
namespace DevExpress.XtraEditors.Controls
{
    public class EditorButtonImageOptions
    {
    }
}
