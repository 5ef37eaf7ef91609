// Stands in for DevExpress.XtraEditors.Controls.EditorButtonCollection: the buttons of a button editor.
namespace DevExpress.XtraEditors.Controls
{
    public class EditorButtonCollection : System.Collections.Generic.List<EditorButton>
    {
    }
}
