// Stands in for Zoople.HTMLEditControl (outside code that can't be had): a plain HTML editor. The document's
// HTML is edited as source in its code editor, where the toolbar's commands (bold, alignment, cut, paste, ...)
// act on the selection; the design view and the document model (HtmlDocument, HtmlElement) come from a
// WinForms WebBrowser showing that HTML, where the machine has a browser engine (Mono has none: there the
// source is shown and the document model is Nothing). Raises the editor's interaction events.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Zoople
{
    public class HTMLEditControl : UserControl
    {
        public event EventHandler<UserInteractionEventsArgs> UserInteraction;
        public event EventHandler<CancellableUserInteractionEventsArgs> CancellableUserInteraction;
        public event EventHandler<SelectionInfoUpdatedEventArgs> CurrentSelectionInfoUpdated;

        private static bool? browserEngine;

        private readonly ToolStrip mainToolbar = new ToolStrip();
        private readonly HTMLCodeEditor codeEditor = new HTMLCodeEditor();
        private readonly PropertyGrid propertyGrid = new PropertyGrid();
        private WebBrowser browser;
        private string renderedHtml;
        private bool loading;
        private bool inCodeView;

        public HTMLEditControl()
        {
            codeEditor.Dock = DockStyle.Fill;
            codeEditor.Font = new Font(FontFamily.GenericMonospace, 10f);
            codeEditor.TextChanged += (s, e) => { if (!loading) IsDirty = true; };
            codeEditor.SelectionChanged += (s, e) => RaiseSelectionInfo();
            codeEditor.KeyDown += CodeEditor_KeyDown;
            codeEditor.KeyUp += (s, e) => UserInteraction?.Invoke(this, new UserInteractionEventsArgs { InteractionType = "onkeyup" });
            codeEditor.MouseUp += (s, e) => UserInteraction?.Invoke(this, new UserInteractionEventsArgs { InteractionType = "onmouseup" });
            propertyGrid.Dock = DockStyle.Right;
            propertyGrid.Width = 220;
            propertyGrid.Visible = false;
            mainToolbar.Dock = DockStyle.Top;
            BuildToolbar();
            Controls.Add(codeEditor);
            Controls.Add(propertyGrid);
            Controls.Add(mainToolbar);
        }

        // The main toolbar: its buttons by the names the callers hide or restyle.
        private void BuildToolbar()
        {
            AddButton("tsbShowCode", "Code", () => InCodeView = !InCodeView);
            AddButton("tsbElementProperties", "Properties", () => ShowPropertyGrid = !ShowPropertyGrid);
            AddSeparator("ToolStripSeparator2");
            AddButton("tsbPrint", "Print", () => print_Document(true));
            AddButton("tsbPrintPreview", "Preview", print_Preview);
            AddSeparator("ToolStripSeparator1");
            AddButton("tsbUndo", "Undo", undo_document);
            AddButton("tsbRedo", "Redo", redo_document);
            AddSeparator("ToolStripSeparator8");
            AddButton("tsbCut", "Cut", cut_document);
            AddButton("tsbCopy", "Copy", copy_document);
            AddButton("tsbPaste", "Paste", paste_document);
            AddSeparator("ToolStripSeparator5");
            AddButton("tsbBold", "B", bold_document);
            AddButton("tsbItalic", "I", Italic_document);
            AddButton("tsbUnderline", "U", Underline_document);
            AddButton("tsbStrikeout", "S", () => WrapSelection("<s>", "</s>"));
            AddButton("tsbSuperscript", "x²", () => WrapSelection("<sup>", "</sup>"));
            AddButton("tsbSubscript", "x₂", () => WrapSelection("<sub>", "</sub>"));
            AddButton("tsbForeColor", "Colour", () => ColorSelection("color"));
            AddButton("tsbBackColor", "Back colour", () => ColorSelection("background-color"));
            AddButton("tsbAlignLeft", "Left", Justify_Left);
            AddButton("tsbAlignCentre", "Centre", Justify_Center);
            AddButton("tsbAlignRight", "Right", Justify_Right);
            AddButton("tsbAlignJustify", "Justify", Justify_Full);
        }

        private void AddButton(string name, string text, Action action)
        {
            var button = new ToolStripButton(text) { Name = name, DisplayStyle = ToolStripItemDisplayStyle.Text };
            button.Click += (s, e) => action();
            mainToolbar.Items.Add(button);
        }

        private void AddSeparator(string name)
        {
            mainToolbar.Items.Add(new ToolStripSeparator { Name = name });
        }

        /// <summary>The HTML of the document being edited; setting it starts a clean (not dirty) document.</summary>
        public string DocumentHTML
        {
            get { return codeEditor.Text; }
            set
            {
                loading = true;
                codeEditor.Text = value ?? "";
                loading = false;
                IsDirty = false;
                ShowView();
            }
        }

        /// <summary>True once the document was changed after it was set.</summary>
        public bool IsDirty { get; private set; }

        /// <summary>The main toolbar's items (the callers hide, restyle and add buttons).</summary>
        public ToolStripItemCollection ToolStripItems { get { return mainToolbar.Items; } }

        /// <summary>The HTML source box.</summary>
        public HTMLCodeEditor CodeEditor { get { return codeEditor; } }

        /// <summary>True: the HTML source is shown; False: the design view (the source where there is no browser engine).</summary>
        public bool InCodeView
        {
            get { return inCodeView; }
            set { inCodeView = value; ShowView(); }
        }

        public bool EditingDisabled
        {
            get { return codeEditor.ReadOnly; }
            set { codeEditor.ReadOnly = value; }
        }

        public bool HideMainToolbar
        {
            get { return !mainToolbar.Visible; }
            set { mainToolbar.Visible = !value; }
        }

        public Size ToolstripImageScalingSize
        {
            get { return mainToolbar.ImageScalingSize; }
            set { mainToolbar.ImageScalingSize = value; }
        }

        /// <summary>Shows a property grid of the element at the caret.</summary>
        public bool ShowPropertyGrid
        {
            get { return propertyGrid.Visible; }
            set
            {
                propertyGrid.Visible = value;
                if (value) propertyGrid.SelectedObject = CurrentWindowsFormsElement;
            }
        }

        // Settings kept as set.
        public bool AcceptsReturn { get; set; } = true;
        public string BaseURL { get; set; }
        public string CSSText { get; set; }
        public bool CleanMSWordHTMLOnPaste { get; set; }
        public bool EnableInlineSpelling { get; set; }
        public string FontSizesList { get; set; }
        public string FontsList { get; set; }
        public string HiddenButtons { get; set; }
        public bool HideDOMToolbar { get; set; }
        public string ImageStorageLocation { get; set; }
        public int IndentAmount { get; set; }
        public bool IndentsUseBlockuote { get; set; }
        public string LanguageFile { get; set; }
        public string LicenceActivationKey { get; set; }
        public string LicenceKey { get; set; }
        public string LicenceKeyInlineSpelling { get; set; }
        public bool UseParagraphAsDefault { get; set; }

        // ---- the document model, from the browser engine ----

        private static bool BrowserEngine
        {
            get
            {
                if (browserEngine == null)
                {
                    try
                    {
                        using (var probe = new WebBrowser())
                            browserEngine = Render(probe, "<html><body></body></html>") != null;
                    }
                    catch (Exception) { browserEngine = false; }
                }
                return browserEngine.Value;
            }
        }

        // Loads the HTML into the browser and waits (at most two seconds) for its document.
        private static HtmlDocument Render(WebBrowser target, string html)
        {
            target.DocumentText = html;
            var until = DateTime.Now.AddSeconds(2);
            while ((target.Document == null || target.ReadyState != WebBrowserReadyState.Complete) && DateTime.Now < until)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
            return target.ReadyState == WebBrowserReadyState.Complete ? target.Document : null;
        }

        /// <summary>The document model of the HTML being edited (Nothing without a browser engine).</summary>
        public HtmlDocument Document
        {
            get
            {
                if (!BrowserEngine) return null;
                if (browser == null)
                {
                    browser = new WebBrowser { Dock = DockStyle.Fill, Visible = false };
                    Controls.Add(browser);
                    browser.BringToFront();
                }
                if (renderedHtml != DocumentHTML)
                {
                    Render(browser, DocumentHTML);
                    renderedHtml = DocumentHTML;
                }
                return browser.Document;
            }
        }

        /// <summary>A copy of the document model: changes to it leave the edited document as it is.</summary>
        public HtmlDocument DocumentClone
        {
            get
            {
                if (!BrowserEngine) return null;
                var copy = new WebBrowser();
                return Render(copy, DocumentHTML);
            }
        }

        /// <summary>The element that has the focus in the design view.</summary>
        public HtmlElement CurrentWindowsFormsElement
        {
            get { return Document?.ActiveElement; }
        }

        /// <summary>The document's elements of this tag.</summary>
        public IEnumerable<HtmlElement> GetItemsByTagName(string tagName)
        {
            var document = Document;
            if (document == null) yield break;
            foreach (HtmlElement element in document.GetElementsByTagName(tagName))
                yield return element;
        }

        /// <summary>Adds an element of this tag at the end of the document's body and gives it back (Nothing without a browser engine).</summary>
        public HtmlElement InsertHTMLElement(string tagName)
        {
            var document = Document;
            if (document == null || document.Body == null) return null;
            var element = document.CreateElement(tagName);
            document.Body.AppendChild(element);
            return element;
        }

        private void ShowView()
        {
            bool design = !inCodeView && BrowserEngine;
            if (design) { var document = Document; }
            if (browser != null) browser.Visible = design;
            codeEditor.Visible = !design;
        }

        // ---- commands, on the source selection ----

        /// <summary>Puts the HTML at the caret (replacing the selection).</summary>
        public void InsertAtCursor(string html)
        {
            codeEditor.SelectedText = html ?? "";
        }

        /// <summary>How InsertAtCursor takes its text: as HTML, or as plain text (encoded).</summary>
        public enum ed_InsertType { Insert_HTML, Insert_Text }

        public void InsertAtCursor(string text, ed_InsertType type)
        {
            InsertAtCursor(type == ed_InsertType.Insert_Text ? System.Net.WebUtility.HtmlEncode(text) : text);
        }

        /// <summary>Where SetFocus puts the caret, relative to the current element.</summary>
        public enum ELEM_ADJ { adjBeforeBegin, adjAfterBegin, adjBeforeEnd, adjAfterEnd, elemCurrent }

        /// <summary>Gives the editor the focus; in the source the caret stays where it is (after what was just
        /// inserted, which is where the callers want it).</summary>
        public void SetFocus(ELEM_ADJ position) { codeEditor.Focus(); }

        private void WrapSelection(string before, string after)
        {
            codeEditor.SelectedText = before + codeEditor.SelectedText + after;
        }

        private void ColorSelection(string property)
        {
            using (var dialog = new ColorDialog())
                if (dialog.ShowDialog(this) == DialogResult.OK)
                    WrapSelection("<span style=\"" + property + ":" + ColorTranslator.ToHtml(dialog.Color) + "\">", "</span>");
        }

        public void bold_document() { WrapSelection("<b>", "</b>"); }
        public void Italic_document() { WrapSelection("<i>", "</i>"); }
        public void Underline_document() { WrapSelection("<u>", "</u>"); }
        public void Justify_Left() { WrapSelection("<div style=\"text-align:left\">", "</div>"); }
        public void Justify_Center() { WrapSelection("<div style=\"text-align:center\">", "</div>"); }
        public void Justify_Right() { WrapSelection("<div style=\"text-align:right\">", "</div>"); }
        public void Justify_Full() { WrapSelection("<div style=\"text-align:justify\">", "</div>"); }

        /// <summary>Drops the tags inside the selection, keeping its text.</summary>
        public void Remove_Formatting()
        {
            codeEditor.SelectedText = Regex.Replace(codeEditor.SelectedText, "<[^>]+>", "");
        }

        /// <summary>Inserts an image: the file given, or one the user picks.</summary>
        public void Insert_Image(object image)
        {
            string path = image as string;
            if (string.IsNullOrEmpty(path))
            {
                using (var dialog = new OpenFileDialog { Filter = "Image Files|*.jpg;*.jpeg;*.png;*.gif;*.bmp|All files (*.*)|*.*" })
                {
                    if (dialog.ShowDialog(this) != DialogResult.OK) return;
                    path = dialog.FileName;
                }
            }
            InsertAtCursor("<img src=\"" + new Uri(System.IO.Path.GetFullPath(path)).AbsoluteUri + "\">");
        }

        public void cut_document() { codeEditor.Cut(); }
        public void copy_document() { codeEditor.Copy(); }
        public void paste_document() { codeEditor.Paste(); }
        public void undo_document() { codeEditor.Undo(); }
        public void redo_document() { codeEditor.Redo(); }
        public void SelectAll_Document() { codeEditor.SelectAll(); }

        /// <summary>Prints the document through the browser engine (the print dialog first when asked).</summary>
        public void print_Document(bool showDialog)
        {
            if (Document == null) { MessageBox.Show(this, "Printing needs a web browser engine, which this machine has not.", "HTML Editor"); return; }
            if (showDialog) browser.ShowPrintDialog(); else browser.Print();
        }

        public void print_Preview()
        {
            if (Document == null) { MessageBox.Show(this, "Print preview needs a web browser engine, which this machine has not.", "HTML Editor"); return; }
            browser.ShowPrintPreviewDialog();
        }

        /// <summary>Spelling is checked against the installed dictionaries; this editor has none.</summary>
        public void SpellCheckDocument(bool showDialog)
        {
            if (showDialog) MessageBox.Show(this, "No spelling dictionary is installed.", "HTML Editor");
        }

        // ---- events ----

        private void CodeEditor_KeyDown(object sender, KeyEventArgs e)
        {
            var args = new CancellableUserInteractionEventsArgs { InteractionType = "onkeydown", Keys = e };
            CancellableUserInteraction?.Invoke(this, args);
            if (args.Cancel) { e.Handled = true; e.SuppressKeyPress = true; }
        }

        private void RaiseSelectionInfo()
        {
            if (CurrentSelectionInfoUpdated == null) return;
            string before = codeEditor.Text.Substring(0, Math.Min(codeEditor.SelectionStart, codeEditor.TextLength)).ToLowerInvariant();
            var status = new SelectionStatus
            {
                CanCopy = codeEditor.SelectionLength > 0,
                CanCut = codeEditor.SelectionLength > 0 && !codeEditor.ReadOnly,
                CanPaste = !codeEditor.ReadOnly,
                CanUndo = codeEditor.CanUndo,
                CanRedo = codeEditor.CanRedo,
                IsBold = InsideTag(before, "b") || InsideTag(before, "strong"),
                IsItalic = InsideTag(before, "i") || InsideTag(before, "em"),
                IsUnderline = InsideTag(before, "u"),
            };
            CurrentSelectionInfoUpdated(this, new SelectionInfoUpdatedEventArgs { SelectionStatus = status });
        }

        // True when the last opening tag before the caret is not closed before it.
        private static bool InsideTag(string before, string tag)
        {
            int open = Math.Max(before.LastIndexOf("<" + tag + ">"), before.LastIndexOf("<" + tag + " "));
            return open >= 0 && before.LastIndexOf("</" + tag + ">") < open;
        }
    }
}
