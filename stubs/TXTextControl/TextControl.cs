// Stands in for TXTextControl.TextControl (outside code that can't be had): a plain word-processing
// control, a WinForms RichTextBox that keeps its text and raises the text-field events.
namespace TXTextControl
{
    public class TextControl : System.Windows.Forms.RichTextBox
    {
        /// <summary>The page size of the document, in hundredths of an inch (Letter by default).</summary>
        public System.Drawing.Size PageSize { get; set; } = new System.Drawing.Size(850, 1100);

        /// <summary>The page margins of the document, in hundredths of an inch.</summary>
        public PageMargins PageMargins { get; set; } = new PageMargins(100, 100, 100, 100);

        public event System.EventHandler<TextFieldEventArgs> TextFieldEntered;
        public event System.EventHandler<TextFieldEventArgs> TextFieldChanged;

        protected virtual void OnTextFieldEntered(TextFieldEventArgs e) { TextFieldEntered?.Invoke(this, e); }
        protected virtual void OnTextFieldChanged(TextFieldEventArgs e) { TextFieldChanged?.Invoke(this, e); }
    }
}
