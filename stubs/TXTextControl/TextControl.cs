// Stands in for TXTextControl.TextControl (outside code that can't be had): a plain word-processing
// control, a WinForms RichTextBox that keeps its text and raises the text-field events; it reads and writes rich
// text, plain text and a template format of its own (the rich text with its fields, targets and tables).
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
            Tables = new TableCollection(this);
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

        /// <summary>Loads a document: the named file where one exists, else the string itself is the document (rich
        /// text where it starts as rich text does, else plain text). Fields, targets and tables end.</summary>
        public void Load(string source, StreamType streamType)
        {
            Load(source, streamType, null);
        }

        /// <summary>Loads the document held in the string: rich text, or plain text. Fields, targets and tables end.</summary>
        public void Load(string content, StringStreamType stringStreamType)
        {
            ResetContents();
            if (stringStreamType == StringStreamType.RichTextFormat) Rtf = content ?? "";
            else Text = content ?? "";
            lastText = Text ?? "";
        }

        /// <summary>Loads a document as Load(source, streamType) does; a file's document is read in the format its
        /// content shows among those given (rich text, plain text, the stand-in's own template format), and the file,
        /// its format and its page settings go into the load settings. Other formats are not supported here.</summary>
        public void Load(string source, StreamType streamType, LoadSettings loadSettings)
        {
            if (!System.IO.File.Exists(source))
            {
                ResetContents();
                string text = source ?? "";
                if (text.TrimStart().StartsWith(@"{\rtf") && (streamType & StreamType.RichTextFormat) != 0) Rtf = text;
                else Text = text;
                lastText = Text ?? "";
                return;
            }
            string content = System.IO.File.ReadAllText(source);
            StreamType type = Detect(content, streamType);
            ResetContents();
            if (type == StreamType.InternalFormat || type == StreamType.InternalUnicodeFormat) ReadInternal(content);
            else if (type == StreamType.RichTextFormat) { if (content.Trim().Length > 0) Rtf = content; }
            else Text = content;
            lastText = Text ?? "";
            SelectionStart = 0;
            if (loadSettings != null)
            {
                loadSettings.LoadedFile = source;
                loadSettings.LoadedStreamType = type;
                loadSettings.PageMargins = new PageMargins(PageMargins.Left, PageMargins.Top, PageMargins.Right, PageMargins.Bottom);
                loadSettings.PageSize = PageSize;
            }
        }

        /// <summary>Saves the document to the file: rich text, plain text, or the stand-in's own template format.</summary>
        public void Save(string fileName, StreamType streamType)
        {
            Save(fileName, streamType, null);
        }

        /// <summary>Saves the document as Save(fileName, streamType) does, with the page settings given; the file and
        /// format go into the save settings.</summary>
        public void Save(string fileName, StreamType streamType, SaveSettings saveSettings)
        {
            if (saveSettings != null)
            {
                if (saveSettings.PageMargins != null) PageMargins = saveSettings.PageMargins;
                if (!saveSettings.PageSize.IsEmpty) PageSize = saveSettings.PageSize;
            }
            if (streamType == StreamType.PlainText || streamType == StreamType.PlainAnsiText) System.IO.File.WriteAllText(fileName, Text ?? "");
            else if (streamType == StreamType.RichTextFormat) SaveFile(fileName, System.Windows.Forms.RichTextBoxStreamType.RichText);
            else if (streamType == StreamType.InternalFormat || streamType == StreamType.InternalUnicodeFormat) System.IO.File.WriteAllText(fileName, WriteInternal());
            else throw new System.NotSupportedException("The text control stand-in saves rich text, plain text and its own template format; " + streamType + " is not supported.");
            if (saveSettings != null)
            {
                saveSettings.SavedFile = fileName;
                saveSettings.SavedStreamType = streamType;
            }
        }

        /// <summary>Asks for a file and a format among those given and saves the document there; nothing where the
        /// dialog is cancelled.</summary>
        public void Save(StreamType streamTypes, SaveSettings saveSettings)
        {
            using (var dialog = new System.Windows.Forms.SaveFileDialog())
            {
                var types = Filter(streamTypes, false, out string filter);
                dialog.Filter = filter;
                if (dialog.ShowDialog() != System.Windows.Forms.DialogResult.OK) return;
                Save(dialog.FileName, types[System.Math.Max(0, dialog.FilterIndex - 1)], saveSettings);
            }
        }

        /// <summary>Empties the document: its text, fields, targets and tables.</summary>
        public void ResetContents()
        {
            TextFields.Clear();
            DocumentTargets.Items.Clear();
            Tables.Clear();
            Clear();
            lastText = "";
        }

        /// <summary>The document's targets.</summary>
        public DocumentTargetCollection DocumentTargets { get; } = new DocumentTargetCollection();

        /// <summary>The document's tables.</summary>
        public TableCollection Tables { get; private set; }

        /// <summary>The caret's place; set by page, line and column or by character position.</summary>
        public InputPosition InputPosition
        {
            get { return new InputPosition(SelectionStart); }
            set
            {
                int p = value.TextPosition;
                if (p < 0)
                {
                    int line = System.Math.Max(0, value.Line - 1);
                    p = line < Lines.Length ? GetFirstCharIndexFromLine(line) + value.Column : TextLength;
                }
                Select(System.Math.Max(0, System.Math.Min(p, TextLength)), 0);
            }
        }

        /// <summary>Puts a file's document (rich or plain text) in place of the selection.</summary>
        internal void InsertFile(string fileName, StreamType type)
        {
            string content = System.IO.File.ReadAllText(fileName);
            type = Detect(content, type);
            if (type == StreamType.RichTextFormat) SelectedRtf = content;
            else if (type == StreamType.InternalFormat || type == StreamType.InternalUnicodeFormat)
            {
                var doc = new System.Xml.XmlDocument();
                doc.LoadXml(content);
                SelectedRtf = doc.DocumentElement.SelectSingleNode("Rtf").InnerText;
            }
            else SelectedText = content;
        }

        private static readonly StreamType[] Order = { StreamType.InternalFormat, StreamType.InternalUnicodeFormat, StreamType.RichTextFormat, StreamType.PlainText, StreamType.PlainAnsiText, StreamType.HTMLFormat, StreamType.MSWord, StreamType.XMLFormat, StreamType.CascadingStylesheet, StreamType.AdobePDF };
        private static readonly string[] Names = { "Template (*.tpl)|*.tpl", "Template (*.tpl)|*.tpl", "Rich Text Format (*.rtf)|*.rtf", "Text (*.txt)|*.txt", "Text (*.txt)|*.txt", "Web Document (*.htm)|*.htm;*.html", "Word Document (*.doc)|*.doc", "XML (*.xml)|*.xml", "Style Sheet (*.css)|*.css", "Adobe PDF (*.pdf)|*.pdf" };

        /// <summary>The formats of the flags, in the order of the dialog filter made of them.</summary>
        internal static StreamType[] Filter(StreamType streamTypes, bool load, out string filter)
        {
            var types = new System.Collections.Generic.List<StreamType>();
            var parts = new System.Collections.Generic.List<string>();
            for (int i = 0; i < Order.Length; i++)
            {
                if ((streamTypes & Order[i]) == 0 || parts.Contains(Names[i])) continue;
                types.Add(Order[i]);
                parts.Add(Names[i]);
            }
            if (types.Count == 0) { types.Add(StreamType.RichTextFormat); parts.Add(Names[2]); }
            filter = string.Join("|", parts);
            return types.ToArray();
        }

        /// <summary>The format a document's content shows, among the flags given: the stand-in's template format, rich
        /// text, or plain text; an empty document is the first of those given.</summary>
        private static StreamType Detect(string content, StreamType streamTypes)
        {
            bool own = content.TrimStart().StartsWith("<TXTextControl"), rtf = content.TrimStart().StartsWith(@"{\rtf");
            foreach (var t in Order)
            {
                if ((streamTypes & t) == 0) continue;
                if ((t == StreamType.InternalFormat || t == StreamType.InternalUnicodeFormat) && (own || content.Trim().Length == 0)) return t;
                if (t == StreamType.RichTextFormat && (rtf || content.Trim().Length == 0)) return t;
                if ((t == StreamType.PlainText || t == StreamType.PlainAnsiText) && !own) return t;
            }
            throw new System.NotSupportedException("The text control stand-in reads rich text, plain text and its own template format; this document is none of " + streamTypes + ".");
        }

        /// <summary>The stand-in's own template format: the rich text with the fields, targets, tables and page
        /// settings of the document.</summary>
        private string WriteInternal()
        {
            var doc = new System.Xml.XmlDocument();
            var root = doc.AppendChild(doc.CreateElement("TXTextControl"));
            System.Func<string, System.Xml.XmlElement> add = name => (System.Xml.XmlElement)root.AppendChild(doc.CreateElement(name));
            var size = add("PageSize");
            size.SetAttribute("Width", PageSize.Width.ToString());
            size.SetAttribute("Height", PageSize.Height.ToString());
            var margins = add("PageMargins");
            margins.SetAttribute("Left", PageMargins.Left.ToString(System.Globalization.CultureInfo.InvariantCulture));
            margins.SetAttribute("Top", PageMargins.Top.ToString(System.Globalization.CultureInfo.InvariantCulture));
            margins.SetAttribute("Right", PageMargins.Right.ToString(System.Globalization.CultureInfo.InvariantCulture));
            margins.SetAttribute("Bottom", PageMargins.Bottom.ToString(System.Globalization.CultureInfo.InvariantCulture));
            add("Rtf").InnerText = Rtf;
            foreach (var f in TextFields.Items)
            {
                var e = add("TextField");
                e.SetAttribute("Name", f.Name);
                e.SetAttribute("Start", f.Start.ToString());
                e.SetAttribute("Length", f.Length.ToString());
                e.SetAttribute("Editable", f.Editable.ToString());
                e.SetAttribute("Deleteable", f.Deleteable.ToString());
            }
            foreach (var t in DocumentTargets.Items)
            {
                var e = add("DocumentTarget");
                e.SetAttribute("TargetName", t.TargetName);
                e.SetAttribute("Name", t.Name);
            }
            foreach (var t in Tables.Items)
            {
                var e = add("Table");
                e.SetAttribute("ID", t.ID.ToString());
                e.SetAttribute("Start", t.Start.ToString());
                e.SetAttribute("Rows", t.RowCount.ToString());
                e.SetAttribute("Columns", t.ColumnCount.ToString());
            }
            return doc.OuterXml;
        }

        private void ReadInternal(string content)
        {
            if (content.Trim().Length == 0) return;
            var doc = new System.Xml.XmlDocument();
            doc.LoadXml(content);
            var root = doc.DocumentElement;
            System.Func<System.Xml.XmlNode, string, double> num = (n, a) => double.Parse(n.Attributes[a].Value, System.Globalization.CultureInfo.InvariantCulture);
            var size = root.SelectSingleNode("PageSize");
            if (size != null) PageSize = new System.Drawing.Size((int)num(size, "Width"), (int)num(size, "Height"));
            var margins = root.SelectSingleNode("PageMargins");
            if (margins != null) PageMargins = new PageMargins(num(margins, "Left"), num(margins, "Top"), num(margins, "Right"), num(margins, "Bottom"));
            var rtf = root.SelectSingleNode("Rtf");
            if (rtf != null && rtf.InnerText.Length > 0) Rtf = rtf.InnerText;
            lastText = Text ?? "";
            foreach (System.Xml.XmlNode n in root.SelectNodes("TextField"))
            {
                var f = new TextField { Name = n.Attributes["Name"].Value, Editable = bool.Parse(n.Attributes["Editable"].Value), Deleteable = bool.Parse(n.Attributes["Deleteable"].Value) };
                f.Start = (int)num(n, "Start");
                f.Length = (int)num(n, "Length");
                f.Text = lastText.Substring(System.Math.Min(f.Start, lastText.Length), System.Math.Max(0, System.Math.Min(f.Length, lastText.Length - f.Start)));
                f.Owner = this;
                TextFields.Items.Add(f);
            }
            foreach (System.Xml.XmlNode n in root.SelectNodes("DocumentTarget"))
                DocumentTargets.Items.Add(new DocumentTarget(n.Attributes["TargetName"].Value) { Name = n.Attributes["Name"].Value });
            foreach (System.Xml.XmlNode n in root.SelectNodes("Table"))
                Tables.Items.Add(new Table(this, (int)num(n, "ID"), (int)num(n, "Start"), (int)num(n, "Rows"), (int)num(n, "Columns")));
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

        /// <summary>Puts the text in place of the field's text; the field holds the new text.</summary>
        internal void ReplaceField(TextField field, string value)
        {
            int start = System.Math.Min(field.Start, TextLength);
            Select(start, System.Math.Max(0, System.Math.Min(field.Length, TextLength - start)));
            SelectedText = value;
            field.Start = start;
            field.Length = value.Length;
            field.SetText(value);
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
                f.SetText(now.Substring(f.Start, f.Length));
                changed.Add(f);
            }
            if (Tables != null)
                foreach (var t in Tables.Items)
                {
                    if (p < t.Start && oldEnd <= t.Start) t.Start += delta;
                    else if (p < t.Start) t.Start = p;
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
