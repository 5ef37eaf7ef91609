// Stands in for TXTextControl.ParagraphFormat (outside code that can't be had): the paragraph format of the
// selection; its alignment is the text box's alignment of the selected paragraphs.
namespace TXTextControl
{
    public class ParagraphFormat
    {
        private readonly TextControl owner;

        internal ParagraphFormat(TextControl owner) { this.owner = owner; }

        public HorizontalAlignment Alignment
        {
            get
            {
                switch (owner.SelectionAlignment)
                {
                    case System.Windows.Forms.HorizontalAlignment.Right: return HorizontalAlignment.Right;
                    case System.Windows.Forms.HorizontalAlignment.Center: return HorizontalAlignment.Center;
                    default: return HorizontalAlignment.Left;
                }
            }
            set
            {
                owner.SelectionAlignment = value == HorizontalAlignment.Right ? System.Windows.Forms.HorizontalAlignment.Right
                    : value == HorizontalAlignment.Center ? System.Windows.Forms.HorizontalAlignment.Center
                    : System.Windows.Forms.HorizontalAlignment.Left;
            }
        }
    }
}
