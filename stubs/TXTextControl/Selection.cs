// Stands in for TXTextControl.Selection (outside code that can't be had): the current selection of a text control;
// its Start is the caret position of the control's text box, its character formats are the text box's selection
// font and colour (font sizes in twips, as the text control counts them).
namespace TXTextControl
{
    public class Selection
    {
        private readonly TextControl owner;

        internal Selection(TextControl owner)
        {
            this.owner = owner;
            ParagraphFormat = new ParagraphFormat(owner);
        }

        /// <summary>The position the selection starts at (the caret), in characters from the start of the text.</summary>
        public int Start
        {
            get { return owner.SelectionStart; }
            set { owner.SelectionStart = value; }
        }

        public int Length
        {
            get { return owner.SelectionLength; }
            set { owner.SelectionLength = value; }
        }

        public ParagraphFormat ParagraphFormat { get; }

        private System.Drawing.Font Font { get { return owner.SelectionFont ?? owner.Font; } }

        private void Style(System.Drawing.FontStyle style, bool on)
        {
            var f = Font;
            owner.SelectionFont = new System.Drawing.Font(f, on ? f.Style | style : f.Style & ~style);
        }

        public bool Bold { get { return Font.Bold; } set { Style(System.Drawing.FontStyle.Bold, value); } }
        public bool Italic { get { return Font.Italic; } set { Style(System.Drawing.FontStyle.Italic, value); } }

        public FontUnderlineStyle Underline
        {
            get { return Font.Underline ? FontUnderlineStyle.Single : FontUnderlineStyle.None; }
            set { Style(System.Drawing.FontStyle.Underline, value == FontUnderlineStyle.Single || value == FontUnderlineStyle.Doubled); }
        }

        public string FontName
        {
            get { return Font.Name; }
            set { var f = Font; owner.SelectionFont = new System.Drawing.Font(value, f.Size, f.Style); }
        }

        /// <summary>The font size in twips (20 a point).</summary>
        public int FontSize
        {
            get { return (int)System.Math.Round(Font.SizeInPoints * 20); }
            set { var f = Font; owner.SelectionFont = new System.Drawing.Font(f.FontFamily, System.Math.Max(1, value) / 20f, f.Style); }
        }

        public System.Drawing.Color ForeColor
        {
            get { return owner.SelectionColor; }
            set { owner.SelectionColor = value; }
        }

        /// <summary>Asks for a file of the formats given and puts its document in place of the selection; the file
        /// and its format go into the settings (none where the dialog is cancelled).</summary>
        public void Load(StreamType streamTypes, LoadSettings loadSettings)
        {
            using (var dialog = new System.Windows.Forms.OpenFileDialog())
            {
                var types = TextControl.Filter(streamTypes, true, out string filter);
                dialog.Filter = filter;
                if (dialog.ShowDialog() != System.Windows.Forms.DialogResult.OK) return;
                var type = types[System.Math.Max(0, dialog.FilterIndex - 1)];
                owner.InsertFile(dialog.FileName, type);
                if (loadSettings != null)
                {
                    loadSettings.LoadedFile = dialog.FileName;
                    loadSettings.LoadedStreamType = type;
                }
            }
        }
    }
}
