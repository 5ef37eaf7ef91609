// Stands in for Janus.Windows.Common.JanusSuperTip (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Common
{
    public class JanusSuperTip : System.ComponentModel.Component
    {
        public event System.EventHandler<Janus.Windows.Common.ToolTipPopUpEventArgs> ToolTipPopUp;

        /// <summary>Milliseconds a tip stays shown.</summary>
        public int AutoPopDelay { get; set; } = 5000;
        public bool ShowAlways { get; set; }

        public System.Drawing.Font Font { get; set; }

        public System.Windows.Forms.ImageList ImageList { get; set; }

        public JanusSuperTip() { }

        public JanusSuperTip(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        public System.Drawing.Font FooterFont { get; set; }

        /// <summary>Whether tips show at all.</summary>
        public bool Enabled { get; set; } = true;

        /// <summary>The font of a tip's header and the colour of its text.</summary>
        public System.Drawing.Font HeaderFont { get; set; }
        public System.Drawing.Color ForeColor { get; set; } = System.Drawing.SystemColors.InfoText;

        public OfficeColorScheme OfficeColorScheme { get; set; }

        /// <summary>The tip's back colour when OfficeColorScheme is Custom.</summary>
        public System.Drawing.Color OfficeCustomColor { get; set; } = System.Drawing.SystemColors.Info;

        public Office2007ColorScheme Office2007ColorScheme { get; set; }

        /// <summary>The tip's back colour when Office2007ColorScheme is Custom.</summary>
        public System.Drawing.Color Office2007CustomColor { get; set; } = System.Drawing.SystemColors.Info;

        private System.Windows.Forms.Form shown;
        private System.Windows.Forms.Timer hideTimer;

        /// <summary>Shows the tip below the control, for AutoPopDelay milliseconds.</summary>
        public void Show(SuperTipSettings settings, System.Windows.Forms.Control control)
        {
            if (control == null) return;
            Show(settings, control.PointToScreen(new System.Drawing.Point(0, control.Height)), AutoPopDelay > 0 ? AutoPopDelay : 5000);
        }

        /// <summary>Shows the tip (header, text, footer) at a screen point for duration milliseconds.</summary>
        public void Show(SuperTipSettings settings, System.Drawing.Point location, int duration)
        {
            Hide();
            if (settings == null || !Enabled) return;
            var text = string.Join(System.Environment.NewLine + System.Environment.NewLine,
                System.Linq.Enumerable.Where(new[] { settings.HeaderText, settings.Text, settings.FooterText },
                    t => !string.IsNullOrEmpty(t)));
            var form = new System.Windows.Forms.Form
            {
                FormBorderStyle = System.Windows.Forms.FormBorderStyle.None,
                ShowInTaskbar = false,
                StartPosition = System.Windows.Forms.FormStartPosition.Manual,
                Location = location,
                BackColor = OfficeColorScheme == OfficeColorScheme.Custom ? OfficeCustomColor : Office2007ColorScheme == Office2007ColorScheme.Custom ? Office2007CustomColor : System.Drawing.SystemColors.Info,
                AutoSize = true,
                AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            };
            var label = new System.Windows.Forms.Label
            {
                Text = text,
                AutoSize = true,
                MaximumSize = settings.WordWrap ? new System.Drawing.Size(BodyWidth > 0 ? BodyWidth : 300, 0) : System.Drawing.Size.Empty,
                Padding = new System.Windows.Forms.Padding(4)
            };
            if (Font != null) label.Font = Font;
            label.ForeColor = ForeColor;
            form.Controls.Add(label);
            shown = form;
            form.Show();
            hideTimer = new System.Windows.Forms.Timer { Interval = duration > 0 ? duration : AutoPopDelay };
            hideTimer.Tick += (s, e) => Hide();
            hideTimer.Start();
        }

        /// <summary>The width a wrapped tip's text takes (0: 300 pixels).</summary>
        public int BodyWidth { get; set; }

        /// <summary>Milliseconds before a tip shows, as set.</summary>
        public int InitialDelay { get; set; } = 500;

        /// <summary>Takes the tip shown away (as Hide).</summary>
        public void HideActiveToolTip() { Hide(); }

        /// <summary>Takes a shown tip away.</summary>
        public void Hide()
        {
            if (hideTimer != null) { hideTimer.Stop(); hideTimer.Dispose(); hideTimer = null; }
            if (shown != null) { shown.Close(); shown.Dispose(); shown = null; }
        }

        private readonly System.Collections.Generic.Dictionary<object, SuperTipSettings> tips = new System.Collections.Generic.Dictionary<object, SuperTipSettings>();

        /// <summary>Gives the component its tip; null settings take it away.</summary>
        public void SetSuperTip(object component, SuperTipSettings settings)
        {
            if (settings == null)
                tips.Remove(component);
            else
                tips[component] = settings;
        }

        /// <summary>The component's tip, or null.</summary>
        public SuperTipSettings GetSuperTip(object component)
        {
            SuperTipSettings settings;
            return tips.TryGetValue(component, out settings) ? settings : null;
        }

    }
}
