// Stands in for Janus.Windows.EditControls.TextAlignment (outside code that can't be had): where an edit control's
// text is aligned.
namespace Janus.Windows.EditControls
{
    public enum TextAlignment { Near, Center, Far, Empty, Default }
}
