// Stands in for DevExpress.XtraRichEdit.API.Native.Document (outside code that can't be had): the document of a rich-edit control, over the control's text: sections, paragraphs (lines), styles, caret, paste, search and syntax colouring.
namespace DevExpress.XtraRichEdit.API.Native
{
    public class Document
    {
        private readonly System.Windows.Forms.RichTextBox box;
        private readonly System.Collections.Generic.Dictionary<int, TabInfoCollection> tabs = new System.Collections.Generic.Dictionary<int, TabInfoCollection>();
        private int updates;

        public Document(System.Windows.Forms.RichTextBox box)
        {
            this.box = box;
            Sections.Add(new Section());
        }

        public DevExpress.Office.DocumentUnit Unit { get; set; } = DevExpress.Office.DocumentUnit.Document;
        public SectionCollection Sections { get; } = new SectionCollection();
        public CharacterStyleCollection CharacterStyles { get; } = new CharacterStyleCollection();
        public CharacterProperties DefaultCharacterProperties { get; } = new CharacterProperties();

        public string Text { get { return box.Text; } set { box.Text = value; } }

        /// <summary>The whole text's range.</summary>
        public DocumentRange Range { get { return new DocumentRange(0, box.TextLength); } }

        /// <summary>The paragraphs: one per line of the text (an empty text has one).</summary>
        public ParagraphCollection Paragraphs
        {
            get
            {
                var list = new ParagraphCollection();
                int count = ParagraphRanges().Count;
                for (int i = 0; i < count; i++) list.Add(new Paragraph(this, i));
                return list;
            }
        }

        /// <summary>The range of each paragraph of the current text; a paragraph's range takes its line break.</summary>
        internal System.Collections.Generic.List<DocumentRange> ParagraphRanges()
        {
            var list = new System.Collections.Generic.List<DocumentRange>();
            string text = box.Text ?? string.Empty;
            int start = 0;
            while (true)
            {
                int end = text.IndexOf('\n', start);
                if (end < 0)
                {
                    list.Add(new DocumentRange(start, text.Length - start));
                    return list;
                }
                list.Add(new DocumentRange(start, end + 1 - start));
                start = end + 1;
            }
        }

        /// <summary>Where the caret stands; setting it moves the caret there.</summary>
        public DocumentPosition CaretPosition
        {
            get { return new DocumentPosition(box.SelectionStart); }
            set { box.Select(value.Offset, 0); }
        }

        /// <summary>The selected text's range (the caret's place when nothing is selected).</summary>
        public DocumentRange Selection
        {
            get
            {
                int start = System.Math.Min(box.SelectionStart, box.TextLength);
                return new DocumentRange(start, System.Math.Min(box.SelectionLength, box.TextLength - start));
            }
        }

        /// <summary>A range of that many characters from the position.</summary>
        public DocumentRange CreateRange(DocumentPosition start, int length) { return new DocumentRange(start.Offset, length); }

        /// <summary>The text of the range.</summary>
        public string GetText(DocumentRange range)
        {
            string text = box.Text ?? string.Empty;
            int start = System.Math.Min(range.Start.Offset, text.Length);
            return text.Substring(start, System.Math.Min(range.Length, text.Length - start));
        }

        /// <summary>Inserts the text at the position; returns the inserted text's range. The selection keeps its text.</summary>
        public DocumentRange InsertText(DocumentPosition position, string text)
        {
            text = text ?? string.Empty;
            int selStart = box.SelectionStart, selLength = box.SelectionLength;
            box.Select(position.Offset, 0);
            box.SelectedText = text;
            if (position.Offset <= selStart) selStart += text.Length;
            else if (position.Offset < selStart + selLength) selLength += text.Length;
            box.Select(selStart, selLength);
            return new DocumentRange(position.Offset, text.Length);
        }

        /// <summary>Removes the range's text. The selection keeps what is left of its text.</summary>
        public void Delete(DocumentRange range)
        {
            int selStart = box.SelectionStart, selEnd = box.SelectionStart + box.SelectionLength;
            int start = range.Start.Offset, end = range.Start.Offset + range.Length;
            box.Select(start, range.Length);
            box.SelectedText = string.Empty;
            System.Func<int, int> shift = p => p <= start ? p : p >= end ? p - range.Length : start;
            box.Select(shift(selStart), shift(selEnd) - shift(selStart));
        }

        public bool IsUpdateLocked { get { return updates > 0; } }
        public void BeginUpdate() { updates++; }
        public void EndUpdate() { if (updates > 0) updates--; }

        /// <summary>Pastes the clipboard's text at the caret (replacing the selection).</summary>
        public void Paste()
        {
            if (System.Windows.Forms.Clipboard.ContainsText())
                box.SelectedText = System.Windows.Forms.Clipboard.GetText();
        }

        /// <summary>Every place the text occurs (case-insensitive unless CaseSensitive; whole words only with WholeWord).</summary>
        public DocumentRange[] FindAll(string text, SearchOptions options)
        {
            var found = new System.Collections.Generic.List<DocumentRange>();
            string body = box.Text ?? string.Empty;
            if (string.IsNullOrEmpty(text)) return found.ToArray();
            var comparison = (options & SearchOptions.CaseSensitive) != 0 ? System.StringComparison.Ordinal : System.StringComparison.OrdinalIgnoreCase;
            int at = body.IndexOf(text, 0, comparison);
            while (at >= 0)
            {
                bool whole = (options & SearchOptions.WholeWord) == 0
                    || ((at == 0 || !IsWordChar(body[at - 1])) && (at + text.Length >= body.Length || !IsWordChar(body[at + text.Length])));
                if (whole) found.Add(new DocumentRange(at, text.Length));
                at = body.IndexOf(text, at + text.Length, comparison);
            }
            return found.ToArray();
        }

        /// <summary>Colours each token's characters with its properties' fore colour.</summary>
        public void ApplySyntaxHighlight(System.Collections.Generic.List<SyntaxHighlightToken> tokens)
        {
            int selStart = box.SelectionStart, selLength = box.SelectionLength;
            foreach (SyntaxHighlightToken token in tokens)
            {
                if (token.Start < 0 || token.End > box.TextLength) continue;
                box.Select(token.Start, token.Length);
                box.SelectionColor = token.Properties.ForeColor;
            }
            box.Select(selStart, selLength);
        }

        internal TabInfoCollection GetTabs(int paragraph)
        {
            TabInfoCollection list;
            return tabs.TryGetValue(paragraph, out list) ? list : new TabInfoCollection();
        }

        internal void SetTabs(int paragraph, TabInfoCollection list)
        {
            tabs[paragraph] = list;
            if (paragraph == 0 && list.Count > 0)
            {
                var positions = new int[list.Count];
                for (int i = 0; i < list.Count; i++) positions[i] = (int)list[i].Position;
                box.SelectionTabs = positions;
            }
        }

        private static bool IsWordChar(char c) { return char.IsLetterOrDigit(c) || c == '_'; }
    }
}
