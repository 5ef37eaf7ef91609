// Stands in for Microsoft.Office.Interop.Word.Range: a run of a document's text.
namespace Microsoft.Office.Interop.Word
{
    public class Range
    {
        public Range() { }
        public Range(string text) { Text = text; }

        public string Text { get; set; } = "";

        /// <summary>The text with its formatting (RTF), where it came in formatted.</summary>
        public string FormattedText { get; set; }

        /// <summary>The clipboard's text takes the range's place (its RTF too, unless plain text is asked).</summary>
        public void PasteAndFormat(WdRecoveryType Type)
        {
            Text = System.Windows.Forms.Clipboard.GetText();
            FormattedText = Type == WdRecoveryType.wdFormatPlainText ? null : System.Windows.Forms.Clipboard.GetText(System.Windows.Forms.TextDataFormat.Rtf);
            if (FormattedText == "") FormattedText = null;
        }

        /// <summary>Puts the range's text (and RTF, where it has one) on the clipboard.</summary>
        public void Copy()
        {
            System.Windows.Forms.DataObject data = new System.Windows.Forms.DataObject();
            data.SetText(Text ?? "", System.Windows.Forms.TextDataFormat.UnicodeText);
            data.SetText(FormattedText ?? ("{\\rtf1 " + (Text ?? "").Replace("\\", "\\\\").Replace("{", "\\{").Replace("}", "\\}").Replace("\n", "\\par ") + "}"), System.Windows.Forms.TextDataFormat.Rtf);
            System.Windows.Forms.Clipboard.SetDataObject(data, true);
        }
    }
}
