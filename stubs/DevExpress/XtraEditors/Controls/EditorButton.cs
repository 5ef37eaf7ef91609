// Stands in for DevExpress.XtraEditors.Controls.EditorButton: a button of a button editor (a spin editor's up/down pair).
namespace DevExpress.XtraEditors.Controls
{
    public class EditorButton
    {
        public EditorButton() { }
    }
}
