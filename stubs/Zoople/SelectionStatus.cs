// Stands in for the selection state of Zoople's editor (outside code that can't be had): what the commands can
// do at the caret and which formatting the caret is in.
namespace Zoople
{
    public class SelectionStatus
    {
        public bool CanCopy { get; set; }
        public bool CanCut { get; set; }
        public bool CanPaste { get; set; }
        public bool CanUndo { get; set; }
        public bool CanRedo { get; set; }
        public bool IsBold { get; set; }
        public bool IsItalic { get; set; }
        public bool IsUnderline { get; set; }
    }
}
