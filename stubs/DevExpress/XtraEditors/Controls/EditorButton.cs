// Stands in for DevExpress.XtraEditors.Controls.EditorButton: a button of a button editor (a spin editor's up/down pair).
namespace DevExpress.XtraEditors.Controls
{
    public class EditorButton
    {
        public EditorButton() { }

        public EditorButton(ButtonPredefines kind) { Kind = kind; }

        /// <summary>The built-in kind of the button (Combo: the drop-down arrow).</summary>
        public ButtonPredefines Kind { get; set; }
    }
}
