// Stands in for DevExpress.XtraRichEdit.RichEditControl (outside code that can't be had): a plain rich-text
// editor, a WinForms RichTextBox that keeps its text; it raises InitializeDocument when its handle is made.
namespace DevExpress.XtraRichEdit
{
    public class RichEditControl : System.Windows.Forms.RichTextBox
    {
        public event System.EventHandler InitializeDocument;

        private API.Native.Document document;
        private readonly System.Collections.Generic.Dictionary<System.Type, object> services = new System.Collections.Generic.Dictionary<System.Type, object>();

        public RichEditControlOptions Options { get; } = new RichEditControlOptions();

        /// <summary>The editor's border, drawn as the nearest WinForms border.</summary>
        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? DevExpress.XtraEditors.Controls.BorderStyles.NoBorder : base.BorderStyle == System.Windows.Forms.BorderStyle.FixedSingle ? DevExpress.XtraEditors.Controls.BorderStyles.Simple : DevExpress.XtraEditors.Controls.BorderStyles.Default; }
            set { base.BorderStyle = value == DevExpress.XtraEditors.Controls.BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : value == DevExpress.XtraEditors.Controls.BorderStyles.Default ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        public RichEditViewRepository Views { get; } = new RichEditViewRepository();
        public RichEditAppearance Appearance { get; } = new RichEditAppearance();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();

        /// <summary>The bar or ribbon that gives the control its menus, as set.</summary>
        public object MenuManager { get; set; }
        public DocumentLayoutUnit LayoutUnit { get; set; }
        public RichEditViewType ActiveViewType { get; set; }

        /// <summary>The view the control shows (by ActiveViewType).</summary>
        public RichEditView ActiveView
        {
            get
            {
                RichEditView v = ActiveViewType == RichEditViewType.Draft ? Views.DraftView : ActiveViewType == RichEditViewType.Simple ? Views.SimpleView : Views.PrintLayoutView;
                v.Owner = this;
                return v;
            }
        }

        /// <summary>The document as RTF (the rich text box's Rtf).</summary>
        public string RtfText { get { return Rtf; } set { Rtf = value; } }

        /// <summary>Raised when CreateNewDocument has made a new empty document.</summary>
        public event System.EventHandler EmptyDocumentCreated;

        /// <summary>Raised when a document has been loaded (LoadDocument).</summary>
        public event System.EventHandler DocumentLoaded;

        /// <summary>The document as the exporters read it.</summary>
        public DevExpress.XtraRichEdit.Model.DocumentModel Model { get { return new DevExpress.XtraRichEdit.Model.DocumentModel(this); } }

        /// <summary>The document as HTML (the HTML exporter's page of the text); set, the HTML's text
        /// (paragraphs and line breaks as lines, tags dropped, entities decoded) becomes the document.</summary>
        public string HtmlText
        {
            get { return new Export.Html.HtmlExporter(Model, new Export.HtmlDocumentExporterOptions()).Export(); }
            set
            {
                string html = value ?? string.Empty;
                var body = System.Text.RegularExpressions.Regex.Match(html, "<body[^>]*>(.*)</body>", System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
                if (body.Success) html = body.Groups[1].Value;
                html = System.Text.RegularExpressions.Regex.Replace(html, @"[\r\n]+", " ");
                html = System.Text.RegularExpressions.Regex.Replace(html, "</p>\\s*$", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                html = System.Text.RegularExpressions.Regex.Replace(html, "</p>|<br\\s*/?>", "\n", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                html = System.Text.RegularExpressions.Regex.Replace(html, "<[^>]*>", "");
                Text = System.Net.WebUtility.HtmlDecode(html);
            }
        }

        /// <summary>Clears the document to a new empty one, then raises EmptyDocumentCreated.</summary>
        public void CreateNewDocument()
        {
            Clear();
            EmptyDocumentCreated?.Invoke(this, System.EventArgs.Empty);
        }

        /// <summary>The document: sections, paragraphs, styles and caret over the control's text.</summary>
        public API.Native.Document Document { get { return document ?? (document = new API.Native.Document(this)); } }

        /// <summary>Adds a service; a syntax-highlight service colours the text when it changes.</summary>
        public void AddService(System.Type serviceType, object serviceInstance)
        {
            services[serviceType] = serviceInstance;
        }

        public void RemoveService(System.Type serviceType)
        {
            services.Remove(serviceType);
        }

        public new object GetService(System.Type serviceType)
        {
            object service;
            return services.TryGetValue(serviceType, out service) ? service : base.GetService(serviceType);
        }

        protected override void OnTextChanged(System.EventArgs e)
        {
            base.OnTextChanged(e);
            object service;
            if (services.TryGetValue(typeof(Services.ISyntaxHighlightService), out service))
                ((Services.ISyntaxHighlightService)service).Execute();
        }

        /// <summary>The size of a line of text in the given font (the control's font where none is set).</summary>
        public System.Drawing.SizeF MeasureSingleLineString(string text, API.Native.CharacterProperties properties)
        {
            System.Drawing.Font font = Font;
            if (properties != null && (properties.FontName != null || properties.FontSize.HasValue))
                font = new System.Drawing.Font(properties.FontName ?? Font.Name, properties.FontSize ?? Font.Size);
            return System.Windows.Forms.TextRenderer.MeasureText(text ?? string.Empty, font, new System.Drawing.Size(int.MaxValue, int.MaxValue), System.Windows.Forms.TextFormatFlags.NoPadding);
        }

        /// <summary>Loads a stream: RTF as rich text, any other format as its text (in the plain-text export encoding).</summary>
        public void LoadDocument(System.IO.Stream stream, DocumentFormat documentFormat)
        {
            if (documentFormat == DocumentFormat.Rtf)
                LoadFile(stream, System.Windows.Forms.RichTextBoxStreamType.RichText);
            else
                using (var reader = new System.IO.StreamReader(stream, Options.Export.PlainText.Encoding, true, 1024, true))
                    Text = reader.ReadToEnd();
            DocumentLoaded?.Invoke(this, System.EventArgs.Empty);
        }

        /// <summary>Saves to a stream: RTF as rich text, any other format as the plain text (in the plain-text export encoding).</summary>
        public void SaveDocument(System.IO.Stream stream, DocumentFormat documentFormat)
        {
            if (documentFormat == DocumentFormat.Rtf)
                SaveFile(stream, System.Windows.Forms.RichTextBoxStreamType.RichText);
            else
            {
                byte[] bytes = Options.Export.PlainText.Encoding.GetBytes(Text);
                stream.Write(bytes, 0, bytes.Length);
            }
        }

        /// <summary>Loads a file: RTF as rich text, any other format as its text.</summary>
        public void LoadDocument(string fileName, DocumentFormat documentFormat)
        {
            if (documentFormat == DocumentFormat.Rtf)
                LoadFile(fileName, System.Windows.Forms.RichTextBoxStreamType.RichText);
            else
                Text = System.IO.File.ReadAllText(fileName);
            DocumentLoaded?.Invoke(this, System.EventArgs.Empty);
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
