/*
 * Shows a resizable dialog that hosts a WebView2 browser on an online example library and hands
 * back the example the page picks. The constructor builds a header strip with a title and a Close
 * button above a browser that fills the rest of the form. When the form is first shown,
 * InitializeBrowserAsync creates a browser environment with its own data folder, ConfigureBrowser
 * applies settings and attaches handlers, and then the page is loaded. The page reports a choice
 * by posting a JSON message, which is stored in SelectedExample before the form closes with
 * DialogResult.OK. Close and a failed start-up both end with Cancel.
 */
using Microsoft.Web.WebView2.Core;
using System;
using System.Drawing;
using System.IO;
using System.Threading.Tasks;
using System.Windows.Forms;
using Microsoft.Web.WebView2.WinForms;
using Newtonsoft.Json;

namespace Gallanex.AI.UI
{
    public class frmImpactExamples : Form
    {
        private readonly WebView2 _webView;
        private readonly Panel _headerPanel;
        private readonly Label _titleLabel;
        private readonly Button _closeButton;

        /// <summary>
        /// Null until a page message passes every check in CoreWebView2_WebMessageReceived; it is
        /// set only on the path that closes with DialogResult.OK, so callers should read it only
        /// after that result.
        /// </summary>
        public ImpactExample SelectedExample { get; private set; }

        public frmImpactExamples()
        {
            this.Text = "Impact Studio Examples";
            StartPosition = FormStartPosition.CenterParent;
            FormBorderStyle = FormBorderStyle.Sizable;
            MinimizeBox = false;
            MaximizeBox = true;
            Width = 1200;
            Height = 850;
            MinimumSize = new Size(900, 650);

            _headerPanel = new Panel
            {
                Dock = DockStyle.Top,
                Height = 54,
                Padding = new Padding(16, 0, 8, 0)
            };

            _titleLabel = new Label
            {
                Text = "Choose an Impact Studio Example",
                AutoSize = true,
                Left = 16,
                Top = 17,
                Font = new Font("Segoe UI", 11f, FontStyle.Bold)
            };

            _closeButton = new Button
            {
                Text = "Close",
                Width = 80,
                Height = 32,
                Anchor = AnchorStyles.Top | AnchorStyles.Right
            };

            // Initial placement uses the form's client width; the Resize handler later recomputes
            // it from the header panel's width.
            _closeButton.Left = ClientSize.Width - 96;
            _closeButton.Top = 10;

            _closeButton.Click += (_, __) =>
            {
                DialogResult = DialogResult.Cancel;
                Close();
            };

            _headerPanel.Controls.Add(_titleLabel);
            _headerPanel.Controls.Add(_closeButton);

            _webView = new WebView2
            {
                Dock = DockStyle.Fill
            };

            // The Fill-docked browser is added before the Top-docked header so the header is laid
            // out first and the browser takes only the space beneath it; in the reverse order the
            // browser would sit under the header.
            Controls.Add(_webView);
            Controls.Add(_headerPanel);

            // Browser start-up waits for Shown, which fires once, the first time the form is
            // displayed.
            Shown += frmImpactExamples_Shown;
            Resize += frmImpactExamples_Resize;
        }

        private void frmImpactExamples_Resize(object sender, EventArgs e)
        {
            // Keeps a 12-pixel gap to the right edge, e.g. an 800-wide header puts the 80-wide
            // button at Left 708.
            _closeButton.Left =
                _headerPanel.ClientSize.Width - _closeButton.Width - 12;
        }

        private async void frmImpactExamples_Shown(object sender, EventArgs e)
        {
            // Exceptions from start-up are caught inside InitializeBrowserAsync, so none reach
            // this async void handler.
            await InitializeBrowserAsync();
        }

        private async Task InitializeBrowserAsync()
        {
            try
            {
                // Browser profile data such as cookies and cache is kept in this per-user folder.
                string userDataFolder = Path.Combine(
                    Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                    "Gallanex Addons",
                    "Impact Studio",
                    "WebView2");

                // A null browser folder makes WebView2 use the installed runtime.
                CoreWebView2Environment environment =
                    await CoreWebView2Environment.CreateAsync(
                        null,
                        userDataFolder);

                // CoreWebView2 is null until this completes, so ConfigureBrowser and Navigate must
                // come after it.
                await _webView.EnsureCoreWebView2Async(environment);

                // Handlers are attached before navigating so a message posted by the first loaded
                // page is not missed.
                ConfigureBrowser();

                string url =
                    "https://www.studio-library.example/examples.aspx?source=ImpactStudio&selectMode=1";

                _webView.CoreWebView2.Navigate(url);
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    this,
                    "Impact Studio could not open the example library." +
                    Environment.NewLine + Environment.NewLine +
                    ex.Message,
                    "Impact Studio Examples",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error);

                DialogResult = DialogResult.Cancel;
                Close();
            }
        }

        private void ConfigureBrowser()
        {
            CoreWebView2Settings settings =
                _webView.CoreWebView2.Settings;

            settings.AreDefaultContextMenusEnabled = false;
            settings.AreDevToolsEnabled = false;
            settings.IsStatusBarEnabled = false;
            settings.AreBrowserAcceleratorKeysEnabled = true;
            settings.IsZoomControlEnabled = true;

            _webView.CoreWebView2.WebMessageReceived +=
                CoreWebView2_WebMessageReceived;

            _webView.CoreWebView2.NewWindowRequested +=
                CoreWebView2_NewWindowRequested;
        }

        private void CoreWebView2_NewWindowRequested(
            object sender,
            CoreWebView2NewWindowRequestedEventArgs e)
        {
            // Marking the request handled stops a separate popup window; the link replaces the
            // current page in this view instead, and a blank Uri is simply dropped.
            e.Handled = true;

            if (!string.IsNullOrWhiteSpace(e.Uri))
            {
                _webView.CoreWebView2.Navigate(e.Uri);
            }
        }

        private void CoreWebView2_WebMessageReceived(
            object sender,
            CoreWebView2WebMessageReceivedEventArgs e)
        {
            try
            {
                // The expected message is an object such as
                // {"action":"selectExample","example":{...,"prompt":"..."}}; Newtonsoft matches
                // its names to the properties without regard to case.
                string json = e.WebMessageAsJson;

                // A message that is not a JSON object, such as a posted plain string, throws here
                // and ends in the warning below, with the dialog still open.
                ImpactExampleMessage message =
                    JsonConvert.DeserializeObject<ImpactExampleMessage>(json);

                if (message == null)
                    return;

                // Any other action, a missing example or a blank prompt is ignored without
                // feedback and the user keeps browsing.
                if (!string.Equals(
                        message.Action,
                        "selectExample",
                        StringComparison.OrdinalIgnoreCase))
                {
                    return;
                }

                if (message.Example == null)
                    return;

                if (string.IsNullOrWhiteSpace(message.Example.Prompt))
                {
                    return;
                }

                // The example is stored before the result is set, so a caller that sees OK always
                // finds it.
                SelectedExample = message.Example;

                DialogResult = DialogResult.OK;

                Close();
            }
            catch (Exception ex)
            {
                // A read failure only warns; the dialog stays open and SelectedExample keeps its
                // previous value.
                MessageBox.Show(
                    this,
                    "Impact Studio could not read the selected example." +
                    Environment.NewLine + Environment.NewLine +
                    ex.Message,
                    "Impact Studio Examples",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning);
            }
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            ClientSize = new Size(952, 261);
            this.Name = "frmImpactExamples";
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Private shape of the page's message; only Action and Example are read.
        /// </summary>
        private class ImpactExampleMessage
        {
            public string Action { get; set; }
            public ImpactExample Example { get; set; }
        }
    }

    /// <summary>
    /// Payload returned through SelectedExample; Prompt is the only field checked, and it must not
    /// be blank.
    /// </summary>
    public class ImpactExample
    {
        public string Id { get; set; }
        public string Title { get; set; }
        public string Prompt { get; set; }
        public string Category { get; set; }
        public string ExampleType { get; set; }
    }
}
