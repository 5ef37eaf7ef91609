// Stands in for TXTextControl.TextField (outside code that can't be had): a named field in the text.
namespace TXTextControl
{
    public class TextField
    {
        public TextField() { }
        public TextField(string text) { Text = text; }

        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public bool Deleteable { get; set; } = true;
        public bool Editable { get; set; } = true;
        public bool ShowActivated { get; set; }
        public bool DoubledInputPosition { get; set; }
        public bool DoubleClickEvent { get; set; }

        /// <summary>Where the field's text sits in its control's text (set while it is in a TextFieldCollection).</summary>
        internal int Start { get; set; }
        internal int Length { get; set; }
    }
}
