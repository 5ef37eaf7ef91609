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

        /// <summary>The border around the control: the text box's own border.</summary>
        public new BorderStyle BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? BorderStyle.None : BorderStyle.FixedSingle; }
            set { base.BorderStyle = value == BorderStyle.FixedSingle ? System.Windows.Forms.BorderStyle.FixedSingle : System.Windows.Forms.BorderStyle.None; }
        }

        private ViewMode _viewMode = ViewMode.Normal;

        /// <summary>Normal wraps the text at the control's width; PageView at the page width less the
        /// left and right margins (hundredths of an inch, at the control's resolution).</summary>
        public ViewMode ViewMode
        {
            get { return _viewMode; }
            set
            {
                _viewMode = value;
                if (value == ViewMode.PageView)
                {
                    float dpi;
                    using (var g = CreateGraphics()) dpi = g.DpiX;
                    double width = PageSize.Width - PageMargins.Left - PageMargins.Right;
                    RightMargin = System.Math.Max(1, (int)(width * dpi / 100.0));
                }
                else
                {
                    RightMargin = 0;
                }
            }
        }

        public TextControl()
        {
            TextFields = new TextFieldCollection(this);
            Selection = new Selection(this);
        }

        /// <summary>The fields in the text.</summary>
        public TextFieldCollection TextFields { get; }

        /// <summary>The current selection (its start is the caret).</summary>
        public Selection Selection { get; }

        /// <summary>True while text is selected (it can be copied or cut).</summary>
        public bool CanCopy { get { return SelectionLength > 0; } }

        /// <summary>True while the clipboard holds text the control can paste.</summary>
        public new bool CanPaste
        {
            get
            {
                return base.CanPaste(System.Windows.Forms.DataFormats.GetFormat(System.Windows.Forms.DataFormats.Rtf))
                    || base.CanPaste(System.Windows.Forms.DataFormats.GetFormat(System.Windows.Forms.DataFormats.Text));
            }
        }

        /// <summary>Loads a document: the named file where one exists, else the string itself is the
        /// document (rich text where it starts as rich text does, else plain text). Fields end.</summary>
        public void Load(string source, StreamType streamType)
        {
            TextFields.Clear();
            string text = System.IO.File.Exists(source) ? System.IO.File.ReadAllText(source) : (source ?? "");
            if (text.TrimStart().StartsWith(@"{\rtf") && (streamType & StreamType.RichTextFormat) != 0) Rtf = text;
            else Text = text;
        }

        /// <summary>Saves the document to the file: rich text, or plain text.</summary>
        public void Save(string fileName, StreamType streamType)
        {
            if (streamType == StreamType.PlainText) SaveFile(fileName, System.Windows.Forms.RichTextBoxStreamType.PlainText);
            else if (streamType == StreamType.RichTextFormat) SaveFile(fileName, System.Windows.Forms.RichTextBoxStreamType.RichText);
            else throw new System.NotSupportedException("The text control saves rich text or plain text.");
        }

        /// <summary>The field whose text holds the position (inside it; with atEdges, at its ends too).</summary>
        internal TextField FieldAt(int position, bool atEdges)
        {
            foreach (var f in TextFields.Items)
            {
                if (atEdges ? (position >= f.Start && position <= f.Start + f.Length) : (position > f.Start && position < f.Start + f.Length)) return f;
            }
            return null;
        }

        private string lastText = "";
        private TextField enteredField;

        /// <summary>Moves the fields with the edit; a field whose text the edit touched takes its new text
        /// and raises TextFieldChanged.</summary>
        protected override void OnTextChanged(System.EventArgs e)
        {
            if (TextFields == null) { base.OnTextChanged(e); return; } // raised while the text box is made
            string now = Text ?? "";
            string before = lastText;
            lastText = now;
            int p = 0;
            while (p < before.Length && p < now.Length && before[p] == now[p]) p++;
            int s = 0;
            while (s < before.Length - p && s < now.Length - p && before[before.Length - 1 - s] == now[now.Length - 1 - s]) s++;
            int oldEnd = before.Length - s, newEnd = now.Length - s, delta = now.Length - before.Length;
            var changed = new System.Collections.Generic.List<TextField>();
            foreach (var f in TextFields.Items)
            {
                int end = f.Start + f.Length;
                if (oldEnd <= f.Start && p <= f.Start) { f.Start += delta; continue; }
                if (p >= end) continue;
                int ns = f.Start < p ? f.Start : p;
                int ne = end > oldEnd ? end + delta : newEnd;
                f.Start = System.Math.Max(0, ns);
                f.Length = System.Math.Max(0, System.Math.Min(now.Length, ne) - f.Start);
                f.Text = now.Substring(f.Start, f.Length);
                changed.Add(f);
            }
            base.OnTextChanged(e);
            foreach (var f in changed) OnTextFieldChanged(new TextFieldEventArgs(f));
        }

        /// <summary>Raises TextFieldEntered when the caret moves into a field.</summary>
        protected override void OnSelectionChanged(System.EventArgs e)
        {
            base.OnSelectionChanged(e);
            if (TextFields == null) return;
            var f = FieldAt(SelectionStart, false);
            if (f != null && f != enteredField) OnTextFieldEntered(new TextFieldEventArgs(f));
            enteredField = f;
        }

        public event System.EventHandler<TextFieldEventArgs> TextFieldEntered;
        public event System.EventHandler<TextFieldEventArgs> TextFieldChanged;

        protected virtual void OnTextFieldEntered(TextFieldEventArgs e) { TextFieldEntered?.Invoke(this, e); }
        protected virtual void OnTextFieldChanged(TextFieldEventArgs e) { TextFieldChanged?.Invoke(this, e); }
    }
}
