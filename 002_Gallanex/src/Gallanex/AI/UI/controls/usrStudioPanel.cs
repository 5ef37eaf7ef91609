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
    /// (OpenSettings, the settings window's first page), a Designer button (the designer overlay over the contact
    /// detail view's layout: DesignerClicked as it opens, DesignerClosed when it closes) and a Close button (PanelClosed).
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
        internal readonly Button btnDesigner = new Button();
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
            btnDesigner.Name = "btnDesigner"; btnDesigner.Text = "Designer"; btnDesigner.AutoSize = true;
            bar.Controls.Add(btnClose);
            bar.Controls.Add(btnSettings);
            bar.Controls.Add(btnDesigner);
            lblTitle.Name = "lblTitle"; lblTitle.Dock = DockStyle.Top; lblTitle.Height = 40;
            lblTitle.TextAlign = ContentAlignment.MiddleLeft;
            Controls.Add(lblTitle);
            Controls.Add(bar);
            ShowMode();

            btnClose.Click += (s, e) => PanelClosed?.Invoke(this, EventArgs.Empty);
            btnSettings.Click += (s, e) => OpenSettings?.Invoke(this, new OpenSettingsEventArgs(0));
            btnDesigner.Click += (s, e) => OpenDesigner();
        }

        /// <summary>
        /// Opens the designer overlay (ImpactDesigner) over the contact detail view's layout panel, on the AI layout
        /// file kept beside the form layout (as ActionsLayoutHelper reads it: "Contact.cly" gives "Contact.cly.ai").
        /// DesignerClicked goes first, so the plug-in takes its layout items off the panel while the overlay shows them.
        /// </summary>
        private void OpenDesigner()
        {
            Control detailView = helpers.HelpersACTAPPFunctions.FindControl("ContactDetailView", hostApplication);
            Control panelDetail = detailView == null ? null : helpers.HelpersACTAPPFunctions.FindControl("PanelDetail", detailView);
            if (panelDetail == null) return;

            DesignerClicked?.Invoke(this, EventArgs.Empty);
            string layoutFile = hostApplication.UILayoutDesignerManager.GetCurrentLayout(Act.UI.LayoutDesigner.LayoutType.Form).fileName + ".ai";
            DesignOverlay overlay = ImpactDesigner.OpenDesigner(hostApplication, hostFramework,
                Gallanex.AI.Common.HelpersACTData.ACTTableName.CONTACT, "CONTACT", preferences, panelDetail, layoutFile,
                null, Point.Empty, this);
            if (overlay == null)
            {
                DesignerClosed?.Invoke(this, EventArgs.Empty);
                return;
            }
            overlay.DesignerClosed += (s, e) => DesignerClosed?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Set by AIAU while the panel is open (its toggle sets it when it shows the panel and clears it when it hides it).</summary>
        public bool isRunning
        {
            get { return running; }
            set { running = value; }
        }

        private void ShowMode()
        {
            lblTitle.Text = "Impact AI Studio (" + productMode + ")";
        }
    }
}
