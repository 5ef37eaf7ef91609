using System;
using System.Drawing;
using System.Windows.Forms;
using Act.Framework;
using Act.UI;

namespace Gallanex.AI.UI.controls
{
    /// <summary>
    /// The AI strip AIAU places above the contact list. No folder holds it: written from AIAU, its one
    /// caller, in its plainest working form: a line with the licence state.
    /// </summary>
    public class usrLookupPanel : UserControl
    {
        private readonly ActApplication hostApplication;
        private readonly ActFramework hostFramework;
        private readonly PreferencesAI preferences;
        private readonly Func<GallanexEnumorators.ProductMode> refreshRegistrationMode;

        internal readonly Label lblTitle = new Label();

        public usrLookupPanel(ActApplication hostApplication, ActFramework hostFramework, PreferencesAI preferences,
            GallanexEnumorators.ProductMode productMode, Func<GallanexEnumorators.ProductMode> refreshRegistrationMode)
        {
            this.hostApplication = hostApplication;
            this.hostFramework = hostFramework;
            this.preferences = preferences;
            this.refreshRegistrationMode = refreshRegistrationMode;

            BackColor = Color.White;
            lblTitle.Name = "lblTitle"; lblTitle.Dock = DockStyle.Fill;
            lblTitle.TextAlign = ContentAlignment.MiddleLeft;
            lblTitle.Text = "Impact AI Studio (" + productMode + ")";
            Controls.Add(lblTitle);
        }
    }
}
