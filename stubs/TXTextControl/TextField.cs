// Stands in for TXTextControl.TextField (outside code that can't be had): a named field in the text.
namespace TXTextControl
{
    public class TextField
    {
        public TextField() { }
        public TextField(string text) { Text = text; }

        public string Name { get; set; } = "";

        private string text = "";

        /// <summary>The field's text; set while the field is in a text control, it takes the place of the field's text
        /// there (as a merge sets each field's value).</summary>
        public string Text
        {
            get { return text; }
            set
            {
                if (Owner != null && (value ?? "") != text) Owner.ReplaceField(this, value ?? "");
                else text = value ?? "";
            }
        }

        public bool Deleteable { get; set; } = true;
        public bool Editable { get; set; } = true;
        public bool ShowActivated { get; set; }
        public bool DoubledInputPosition { get; set; }
        public bool DoubleClickEvent { get; set; }

        /// <summary>Where the field's text sits in its control's text (set while it is in a TextFieldCollection).</summary>
        internal int Start { get; set; }
        internal int Length { get; set; }

        /// <summary>The control whose text holds the field (while it is in its TextFieldCollection).</summary>
        internal TextControl Owner { get; set; }

        /// <summary>Keeps the text the control's text now shows for the field.</summary>
        internal void SetText(string value) { text = value ?? ""; }
    }
}
