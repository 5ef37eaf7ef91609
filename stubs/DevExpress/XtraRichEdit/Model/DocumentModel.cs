// Stands in for DevExpress.XtraRichEdit.Model.DocumentModel (outside code that can't be had): the document of
// a rich-edit control as the exporters read it: its text and default character properties.
namespace DevExpress.XtraRichEdit.Model
{
    public class DocumentModel
    {
        private readonly RichEditControl control;

        public DocumentModel(RichEditControl control) { this.control = control; }

        /// <summary>The document's text (the control's).</summary>
        public string Text { get { return control.Text ?? string.Empty; } }

        public API.Native.CharacterProperties DefaultCharacterProperties { get { return control.Document.DefaultCharacterProperties; } }
    }
}
