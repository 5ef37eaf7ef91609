// Does for an Office add-in module what Add-in Express does in Word or Outlook (which can't be had here): creates the
// add-in assembly's module, hands it the Word or Outlook application of the Office stand-in, raises Word's window
// activation, shows the ribbon and command bar controls the module holds for that program as menus and toolbars, and
// runs their clicks through the module (an exception its handler lets out goes to its OnError).
// Word starts with a new document, whose typed text and fields the window shows; Outlook's main window lists its
// inbox, a received mail from SENDER (selected, as the user selects it), which a double-click opens in its own window
// (an inspector, with the module's command bars).
//   AddinExpressHost.exe Word ADDIN
//   AddinExpressHost.exe Outlook ADDIN [SENDER [SUBJECT]]
using System;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using AddinExpress.MSO;
using Word = Microsoft.Office.Interop.Word;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace AddinExpressHost
{
    public class OfficeHostWindow : Form
    {
        private readonly ADXOfficeHostApp program;
        private readonly ADXRibbons ribbons;
        private readonly TextBox document = new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Both, WordWrap = false };
        private readonly ListBox inbox = new ListBox { Dock = DockStyle.Fill, FormattingEnabled = true };
        private readonly Timer refresh = new Timer { Interval = 300 };

        /// <summary>The add-in module the host created.</summary>
        public ADXAddinModule Module { get; }

        /// <summary>The Word or Outlook application handed to the module.</summary>
        public object HostApplication { get; }

        public OfficeHostWindow(string programName, Assembly addin, string sender, string subject)
        {
            program = string.Equals(programName, "Word", StringComparison.OrdinalIgnoreCase) ? ADXOfficeHostApp.ohaWord : ADXOfficeHostApp.ohaOutlook;
            ribbons = program == ADXOfficeHostApp.ohaWord ? ADXRibbons.msrWordDocument : ADXRibbons.msrOutlookMailRead | ADXRibbons.msrOutlookMailCompose;
            Type type = addin.GetTypes().First(t => typeof(ADXAddinModule).IsAssignableFrom(t) && !t.IsAbstract);
            Module = (ADXAddinModule)Activator.CreateInstance(type);
            if ((Module.SupportedApps & program) == 0) throw new NotSupportedException(Module.AddinName + " is no add-in for " + programName + ".");
            Text = (program == ADXOfficeHostApp.ohaWord ? "Word" : "Outlook") + " - " + Module.AddinName;
            Width = 800;
            Height = 560;

            if (program == ADXOfficeHostApp.ohaWord)
            {
                var word = new Word.Application { Visible = true };
                word.Documents.Add().Activate();
                HostApplication = word;
                Controls.Add(document);
                refresh.Tick += (s, e) => ShowDocument(word);
                refresh.Start();
            }
            else
            {
                var outlook = new Outlook.Application();
                HostApplication = outlook;
                inbox.Format += (s, e) => e.Value = ((Outlook.MailItem)e.ListItem).SenderEmailAddress + " - " + ((Outlook.MailItem)e.ListItem).Subject;
                inbox.SelectedIndexChanged += (s, e) =>
                {
                    outlook.ActiveExplorer().Selection.Clear();
                    if (inbox.SelectedItem != null) outlook.ActiveExplorer().Selection.Add(inbox.SelectedItem);
                };
                inbox.DoubleClick += (s, e) => { if (inbox.SelectedItem != null) OpenItem(outlook, (Outlook.MailItem)inbox.SelectedItem); };
                if (!string.IsNullOrEmpty(sender)) inbox.Items.Add(new Outlook.MailItem { SenderEmailAddress = sender, Subject = subject ?? "" });
                Controls.Add(inbox);
                if (inbox.Items.Count > 0) inbox.SelectedIndex = 0;
            }
            Module.HostApplication = HostApplication;
            AddBars(this);
        }

        /// <summary>
        /// The module's controls for this program, above the window's content: ribbon tabs and command bars as toolbars
        /// (in the order the module holds them), the main menu bar's pop-ups and the Office menu's items in the menu.
        /// </summary>
        private void AddBars(Form window)
        {
            var menu = new MenuStrip();
            var file = new ToolStripMenuItem("File");
            menu.Items.Add(file);
            var toolbars = new System.Collections.Generic.List<ToolStrip>();
            foreach (Component c in Module.GetContainer().Components)
            {
                if (c is ADXRibbonTab tab && (tab.Ribbons & ribbons) != 0) toolbars.Add(Toolbar(tab.Caption, tab.Controls));
                else if (c is ADXRibbonOfficeMenu office && (office.Ribbons & ribbons) != 0) AddItems(file.DropDownItems, office.Controls, true);
                else if (c is ADXCommandBar bar && (bar.SupportedApps & program) != 0)
                {
                    if (bar.Position == ADXMsoBarPosition.msoBarMenuBar) AddItems(menu.Items, bar.Controls, true);
                    else toolbars.Add(Toolbar(bar.CommandBarName, bar.Controls));
                }
            }
            if (file.DropDownItems.Count == 0) menu.Items.Remove(file);
            // Docked in reverse: the menu outermost, then the toolbars in order.
            for (int i = toolbars.Count - 1; i >= 0; i--) window.Controls.Add(toolbars[i]);
            window.Controls.Add(menu);
            window.MainMenuStrip = menu;
        }

        /// <summary>Opens the mail in its own window: Outlook's active inspector while it is open.</summary>
        public Form OpenItem(Outlook.Application outlook, Outlook.MailItem mail)
        {
            var window = new Form { Text = mail.Subject, Width = 640, Height = 400 };
            window.Controls.Add(new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, Text = "From: " + mail.SenderEmailAddress + "\r\nSubject: " + mail.Subject + "\r\n\r\n" + mail.Body });
            AddBars(window);
            window.FormClosed += (s, e) => outlook.OpenInspector(null);
            outlook.OpenInspector(mail);
            window.Show(this);
            return window;
        }

        /// <summary>Word's window activation, once the window shows (the module's start in Word).</summary>
        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            if (program != ADXOfficeHostApp.ohaWord) return;
            foreach (ADXWordAppEvents events in Module.GetContainer().Components.OfType<ADXWordAppEvents>())
                Module.RunHandler(() => events.RaiseWindowActivate(((Word.Application)HostApplication).ActiveDocument, this));
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            refresh.Stop();
            Module.UninstallControls();
            base.OnFormClosed(e);
        }

        private ToolStrip Toolbar(string caption, ADXControlList controls)
        {
            var strip = new ToolStrip { Text = caption };
            strip.Items.Add(new ToolStripLabel(caption + ":"));
            AddItems(strip.Items, controls, false);
            return strip;
        }

        private void AddItems(ToolStripItemCollection items, ADXControlList controls, bool inMenu)
        {
            foreach (Component c in controls)
            {
                if (c is ADXRibbonGroup group)
                {
                    if (items.Count > 1) items.Add(new ToolStripSeparator());
                    AddItems(items, group.Controls, inMenu);
                }
                else if (c is ADXRibbonButton ribbonButton)
                {
                    if ((ribbonButton.Ribbons & ribbons) != 0) items.Add(Item(ribbonButton.Caption, ribbonButton.PerformClick, inMenu));
                }
                else if (c is ADXCommandBarButton button)
                {
                    if (button.BeginGroup) items.Add(new ToolStripSeparator());
                    items.Add(Item(button.Caption, button.PerformClick, inMenu));
                }
                else if (c is ADXCommandBarPopup popup)
                {
                    var item = new ToolStripMenuItem(popup.Caption) { Name = popup.Caption };
                    AddItems(item.DropDownItems, popup.Controls, true);
                    items.Add(item);
                }
            }
        }

        private ToolStripItem Item(string caption, Action click, bool inMenu)
        {
            ToolStripItem item = inMenu ? (ToolStripItem)new ToolStripMenuItem(caption) : new ToolStripButton(caption);
            item.Name = caption;
            item.Click += (s, e) => Module.RunHandler(click);
            return item;
        }

        /// <summary>The active document: the text typed into it and its fields (code and result).</summary>
        private void ShowDocument(Word.Application word)
        {
            Word.Document active = word.ActiveDocument;
            string text = active == null ? "" : "Text: " + word.Selection.Text + Environment.NewLine + "Fields:" + Environment.NewLine +
                string.Join(Environment.NewLine, active.Fields.Cast<Word.Field>().Select(f => "{ " + f.Code.Text + " }  " + f.Result.Text));
            if (document.Text != text) document.Text = text;
        }
    }
}
