// Stands in for Janus.Windows.UI.Dock.UIPanelGroup: a panel holding other panels, shown as tabs or tiles;
// in the Outlook-navigator style, the selected panel under a caption with its name, above a stack of
// buttons, one per panel, that select it.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.UI.Dock
{

    public class UIPanelGroup : UIPanelBase
    {
        private readonly UIPanelCollection panels;

        public UIPanelGroup()
        {
            panels = new UIPanelCollection(this, null);
        }

        public bool StaticGroup { get; set; }

        private PanelGroupStyle groupStyle;

        public PanelGroupStyle GroupStyle
        {
            get { return groupStyle; }
            set { groupStyle = value; ArrangeNavigator(); }
        }

        // Settings kept as set.
        public Janus.Windows.UI.InheritableBoolean BorderPanel { get; set; }
        public PanelCaptionStyle CaptionStyle { get; set; }
        public System.Drawing.Point FloatingLocation { get; set; }
        public Janus.Windows.UI.InheritableBoolean AutoHideButtonVisible { get; set; }
        public Janus.Windows.UI.InheritableBoolean CloseButtonVisible { get; set; }
        public TabAlignment TabAlignment { get; set; }
        public bool ShowOutlookNavigatorConfigureMenu { get; set; } = true;
        public int SplitterSize { get; set; } = 4;
        public PanelTextAlignment TextAlignment { get; set; }

        public UIPanelCollection Panels
        {
            get { return panels; }
        }

        private readonly Janus.Windows.UI.FormatStyle captionFormatStyle = new Janus.Windows.UI.FormatStyle();
        public Janus.Windows.UI.FormatStyle CaptionFormatStyle { get { return captionFormatStyle; } }

        private UIPanelBase selectedPanel;

        /// <summary>Raised when another panel of the group is chosen.</summary>
        public event PanelActionEventHandler SelectedPanelChanged;

        /// <summary>The panel of the group shown (its first when none was chosen); choosing another raises SelectedPanelChanged.</summary>
        public UIPanelBase SelectedPanel
        {
            get { return selectedPanel ?? (panels.Count > 0 ? panels[0] : null); }
            set
            {
                if (value == SelectedPanel) { selectedPanel = value; return; }
                selectedPanel = value;
                ArrangeNavigator();
                if (SelectedPanelChanged != null) SelectedPanelChanged(this, new PanelActionEventArgs(value));
            }
        }

        private Label navigatorCaption;
        private Panel navigatorButtons;
        private readonly Dictionary<UIPanelBase, Button> buttons = new Dictionary<UIPanelBase, Button>();

        /// <summary>A panel joins the group: it sits in the group's area.</summary>
        internal void PanelAdded(UIPanelBase panel)
        {
            Controls.Add(panel);
            panel.TextChanged += delegate { ArrangeNavigator(); };
            ArrangeNavigator();
        }

        internal void PanelRemoved(UIPanelBase panel)
        {
            Button button;
            if (buttons.TryGetValue(panel, out button))
            {
                buttons.Remove(panel);
                button.Dispose();
            }
            if (selectedPanel == panel)
                selectedPanel = null;
            ArrangeNavigator();
        }

        /// <summary>
        /// In the Outlook-navigator style: the caption (the selected panel's text) at the top, a button per
        /// shown panel (its large image and text) stacked at the bottom, and the selected panel filling the
        /// space between; a button's click selects its panel. Other styles keep the panels as placed.
        /// </summary>
        internal void ArrangeNavigator()
        {
            if (groupStyle != PanelGroupStyle.OutlookNavigator)
                return;
            if (navigatorButtons == null)
            {
                navigatorCaption = new Label { Dock = System.Windows.Forms.DockStyle.Top, Height = 26, TextAlign = ContentAlignment.MiddleLeft, BackColor = SystemColors.ControlDark, ForeColor = SystemColors.ControlLightLight, Font = new Font(Font, FontStyle.Bold) };
                navigatorButtons = new Panel { Dock = System.Windows.Forms.DockStyle.Bottom };
                Controls.Add(navigatorCaption);
                Controls.Add(navigatorButtons);
            }
            UIPanelManager manager = PanelManager;
            UIPanelBase selected = SelectedPanel;
            int top = 0;
            foreach (UIPanelBase panel in panels)
            {
                Button button;
                if (!buttons.TryGetValue(panel, out button))
                {
                    UIPanelBase target = panel;
                    button = new Button { FlatStyle = FlatStyle.Flat, TextAlign = ContentAlignment.MiddleLeft, ImageAlign = ContentAlignment.MiddleLeft, TextImageRelation = TextImageRelation.ImageBeforeText, Anchor = AnchorStyles.Left | AnchorStyles.Top | AnchorStyles.Right, Font = new Font(Font, FontStyle.Bold) };
                    button.Click += delegate { SelectedPanel = target; };
                    buttons[panel] = button;
                    navigatorButtons.Controls.Add(button);
                }
                button.Text = panel.Text;
                UIPanel withLargeImage = panel as UIPanel;
                string largeKey = withLargeImage != null ? withLargeImage.LargeImageKey : null;
                if (manager != null && manager.LargeImageList != null && largeKey != null && manager.LargeImageList.Images.ContainsKey(largeKey))
                    button.Image = manager.LargeImageList.Images[largeKey];
                else if (manager != null && manager.ImageList != null && panel.ImageKey != null && manager.ImageList.Images.ContainsKey(panel.ImageKey))
                    button.Image = manager.ImageList.Images[panel.ImageKey];
                button.BackColor = panel == selected ? SystemColors.Highlight : SystemColors.Control;
                button.ForeColor = panel == selected ? SystemColors.HighlightText : SystemColors.ControlText;
                button.Visible = panel.Shown;
                panel.Dock = System.Windows.Forms.DockStyle.Fill;
                if (!panel.Shown)
                    continue;
                int height = System.Math.Max(32, (button.Image != null ? button.Image.Height : 0) + 8);
                button.SetBounds(0, top, navigatorButtons.ClientSize.Width, height);
                top += height;
            }
            navigatorButtons.Height = top;
            navigatorCaption.Text = selected != null ? selected.Text : "";
            // Docked first, so that they take the edges and the panels fill what is left.
            navigatorCaption.SendToBack();
            navigatorButtons.SendToBack();
            if (selected != null)
                selected.BringToFront();
        }
    }
}
