using System;
using System.Drawing;
using System.Windows.Forms;
using Act.Framework;
using Act.UI;

namespace Gallanex.AI.UI
{
    /// <summary>
    /// The AI panel AIAU docks beside the contact detail view. No folder holds it: written from AIAU, its
    /// one caller, in its plainest working form: a title with the licence state, a Settings button
    /// (OpenSettings, the settings window's first page) and a Close button (PanelClosed). DesignerClicked and
    /// DesignerClosed are the designer's, which this panel does not open.
    /// </summary>
    public class usrStudioPanel : UserControl
    {
        private readonly ActApplication hostApplication;
        private readonly ActFramework hostFramework;
        private readonly PreferencesAI preferences;
        private readonly GallanexEnumorators.PluginMode pluginMode;
        private readonly Func<GallanexEnumorators.ProductMode> refreshRegistrationMode;
        private GallanexEnumorators.ProductMode productMode;
        private bool running;

        internal readonly Label lblTitle = new Label();
        internal readonly Button btnSettings = new Button();
        internal readonly Button btnClose = new Button();

        public event EventHandler DesignerClicked;
        public event EventHandler DesignerClosed;
        public event EventHandler PanelClosed;
        public event EventHandler<OpenSettingsEventArgs> OpenSettings;

        public usrStudioPanel(ActApplication hostApplication, ActFramework hostFramework, PreferencesAI preferences,
            GallanexEnumorators.ProductMode productMode, GallanexEnumorators.PluginMode pluginMode,
            Func<GallanexEnumorators.ProductMode> refreshRegistrationMode)
        {
            this.hostApplication = hostApplication;
            this.hostFramework = hostFramework;
            this.preferences = preferences;
            this.productMode = productMode;
            this.pluginMode = pluginMode;
            this.refreshRegistrationMode = refreshRegistrationMode;

            Name = "usrStudioPanel";
            BackColor = Color.White;

            var bar = new FlowLayoutPanel { Dock = DockStyle.Top, Height = 32, FlowDirection = FlowDirection.RightToLeft };
            btnClose.Name = "btnClose"; btnClose.Text = "Close"; btnClose.AutoSize = true;
            btnSettings.Name = "btnSettings"; btnSettings.Text = "Settings"; btnSettings.AutoSize = true;
            bar.Controls.Add(btnClose);
            bar.Controls.Add(btnSettings);
            lblTitle.Name = "lblTitle"; lblTitle.Dock = DockStyle.Top; lblTitle.Height = 40;
            lblTitle.TextAlign = ContentAlignment.MiddleLeft;
            Controls.Add(lblTitle);
            Controls.Add(bar);
            ShowMode();

            btnClose.Click += (s, e) => PanelClosed?.Invoke(this, EventArgs.Empty);
            btnSettings.Click += (s, e) => OpenSettings?.Invoke(this, new OpenSettingsEventArgs(0));
        }

        /// <summary>Set while AIAU runs an action: the buttons wait for it.</summary>
        public bool isRunning
        {
            get { return running; }
            set { running = value; btnSettings.Enabled = !value; btnClose.Enabled = !value; }
        }

        private void ShowMode()
        {
            lblTitle.Text = "Impact AI Studio (" + productMode + ")";
        }
    }
}
