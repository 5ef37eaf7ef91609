// Stands in for TXTextControl.Selection (outside code that can't be had): the current selection of a
// text control; its Start is the caret position of the control's text box.
namespace TXTextControl
{
    public class Selection
    {
        private readonly TextControl owner;

        internal Selection(TextControl owner) { this.owner = owner; }

        /// <summary>The position the selection starts at (the caret), in characters from the start of the text.</summary>
        public int Start
        {
            get { return owner.SelectionStart; }
            set { owner.SelectionStart = value; }
        }
    }
}
