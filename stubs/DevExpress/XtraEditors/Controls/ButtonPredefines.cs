// Stands in for DevExpress.XtraEditors.Controls.ButtonPredefines (outside code that can't be had): the
// built-in kinds of an editor's button.
namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines
    {
        Glyph,
        Close,
        Right,
        Left,
        Up,
        Down,
        Ok,
        Plus,
        Minus,
        Redo,
        Undo,
        Delete,
        Ellipsis,
        Combo,
        SpinUp,
        SpinDown,
        SpinRight,
        SpinLeft,
        DropDown,
        Search,
        Clear,
        Separator,
        DateTime
    }
}
