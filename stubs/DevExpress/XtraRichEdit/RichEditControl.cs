// Stands in for DevExpress.XtraRichEdit.RichEditControl (outside code that can't be had): a plain rich-text
// editor, a WinForms RichTextBox that keeps its text; it raises InitializeDocument when its handle is made.
namespace DevExpress.XtraRichEdit
{
    public class RichEditControl : System.Windows.Forms.RichTextBox
    {
        public event System.EventHandler InitializeDocument;

        /// <summary>Loads a file: RTF as rich text, any other format as its text.</summary>
        public void LoadDocument(string fileName, DocumentFormat documentFormat)
        {
            if (documentFormat == DocumentFormat.Rtf)
                LoadFile(fileName, System.Windows.Forms.RichTextBoxStreamType.RichText);
            else
                Text = System.IO.File.ReadAllText(fileName);
        }

        /// <summary>Saves to a file: RTF as rich text, any other format as the plain text.</summary>
        public void SaveDocument(string fileName, DocumentFormat documentFormat)
        {
            if (documentFormat == DocumentFormat.Rtf)
                SaveFile(fileName, System.Windows.Forms.RichTextBoxStreamType.RichText);
            else
                System.IO.File.WriteAllText(fileName, Text);
        }

        protected override void OnHandleCreated(System.EventArgs e)
        {
            base.OnHandleCreated(e);
            InitializeDocument?.Invoke(this, System.EventArgs.Empty);
        }
    }
}
