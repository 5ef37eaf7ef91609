// Stands in for Janus.Windows.UI.Dock.UIPanelGroup: a panel holding other panels, shown as tiles fitted to
// the group (side by side or stacked) or one at a time under a strip of tabs; in the Outlook-navigator style,
// the selected panel under a caption with its name, above a stack of buttons, one per panel, that select it.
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
            set { groupStyle = value; ArrangePanels(); }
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
                ArrangePanels();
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
            panel.TextChanged += delegate { ArrangePanels(); };
            ArrangePanels();
        }

        internal void PanelRemoved(UIPanelBase panel)
        {
            Button button;
            if (buttons.TryGetValue(panel, out button))
            {
                buttons.Remove(panel);
                button.Dispose();
            }
            if (tabs.TryGetValue(panel, out button))
            {
                tabs.Remove(panel);
                button.Dispose();
            }
            if (selectedPanel == panel)
                selectedPanel = null;
            ArrangePanels();
        }

        /// <summary>Whether the manager has laid the group out as its panel info says (the designer's sizes are set by then).</summary>
        private bool laidOut;

        /// <summary>The manager gives the group the style of its panel info (which holds over the designer's GroupStyle) and lays it out.</summary>
        internal void LayOut(PanelGroupStyle style)
        {
            laidOut = true;
            GroupStyle = style;
        }

        /// <summary>Each panel's share of the group's width (height), its designer extent when the group is first laid out.</summary>
        private readonly Dictionary<UIPanelBase, int> shares = new Dictionary<UIPanelBase, int>();
        private Panel tabStrip;
        private Font selectedTabFont;
        private readonly Dictionary<UIPanelBase, Button> tabs = new Dictionary<UIPanelBase, Button>();

        /// <summary>A resized group lays out its panels again.</summary>
        protected override void OnResize(System.EventArgs e)
        {
            base.OnResize(e);
            ArrangePanels();
        }

        /// <summary>
        /// Lays out the panels as the group's style says: the navigator; once the manager has laid the group out,
        /// tiles side by side (HorizontalTiles) or stacked (VerticalTiles), the shown panels sharing the group's width
        /// (height) as their designer extents do, with the splitter's gap between them; or tabs (Tab), one panel at a
        /// time under a strip of buttons, one per shown panel, that select it. Other styles keep the panels as placed.
        /// </summary>
        internal void ArrangePanels()
        {
            if (groupStyle == PanelGroupStyle.OutlookNavigator)
                ArrangeNavigator();
            else if (!laidOut)
                return;
            else if (groupStyle == PanelGroupStyle.HorizontalTiles || groupStyle == PanelGroupStyle.TiledHorizontal)
                ArrangeTiles(true);
            else if (groupStyle == PanelGroupStyle.VerticalTiles || groupStyle == PanelGroupStyle.TiledVertical)
                ArrangeTiles(false);
            else if (groupStyle == PanelGroupStyle.Tab || groupStyle == PanelGroupStyle.Tabbed || groupStyle == PanelGroupStyle.TabGroup)
                ArrangeTabs();
        }

        private void ArrangeTiles(bool sideBySide)
        {
            List<UIPanelBase> shown = new List<UIPanelBase>();
            int total = 0;
            foreach (UIPanelBase panel in panels)
            {
                if (!shares.ContainsKey(panel))
                    shares[panel] = System.Math.Max(1, sideBySide ? panel.Width : panel.Height);
                if (!panel.Shown)
                    continue;
                shown.Add(panel);
                total += shares[panel];
            }
            Rectangle area = DisplayRectangle;
            int room = (sideBySide ? area.Width : area.Height) - SplitterSize * System.Math.Max(0, shown.Count - 1);
            int at = 0, given = 0;
            for (int i = 0; i < shown.Count; i++)
            {
                int extent = i == shown.Count - 1 ? room - given : room * shares[shown[i]] / total;
                shown[i].Dock = System.Windows.Forms.DockStyle.None;
                if (sideBySide)
                    shown[i].SetBounds(area.X + at, area.Y, System.Math.Max(0, extent), area.Height);
                else
                    shown[i].SetBounds(area.X, area.Y + at, area.Width, System.Math.Max(0, extent));
                given += extent;
                at += extent + SplitterSize;
            }
        }

        private void ArrangeTabs()
        {
            if (tabStrip == null)
            {
                tabStrip = new Panel { Dock = System.Windows.Forms.DockStyle.Top, Height = 24 };
                selectedTabFont = new Font(Font, FontStyle.Bold);
                Controls.Add(tabStrip);
            }
            UIPanelBase selected = SelectedPanel;
            if (selected != null && !selected.Shown)
                selected = null;
            foreach (UIPanelBase panel in panels)
                if (selected == null && panel.Shown)
                    selected = panel;
            int left = 0;
            foreach (UIPanelBase panel in panels)
            {
                Button tab;
                if (!tabs.TryGetValue(panel, out tab))
                {
                    UIPanelBase target = panel;
                    tab = new Button { FlatStyle = FlatStyle.Flat };
                    tab.Click += delegate { SelectedPanel = target; };
                    tabs[panel] = tab;
                    tabStrip.Controls.Add(tab);
                }
                tab.Text = panel.Text;
                tab.BackColor = panel == selected ? SystemColors.Window : SystemColors.Control;
                tab.Font = panel == selected ? selectedTabFont : Font;
                tab.Visible = panel.Shown;
                panel.Dock = System.Windows.Forms.DockStyle.Fill;
                if (!panel.Shown)
                    continue;
                int width = TextRenderer.MeasureText(panel.Text, tab.Font).Width + 16;
                tab.SetBounds(left, 0, width, tabStrip.Height);
                left += width;
            }
            // Docked first, so that it takes the top and the selected panel fills what is left.
            tabStrip.SendToBack();
            if (selected != null)
                selected.BringToFront();
        }

        /// <summary>
        /// In the Outlook-navigator style: the caption (the selected panel's text) at the top, a button per
        /// shown panel (its large image and text) stacked at the bottom, and the selected panel filling the
        /// space between; a button's click selects its panel.
        /// </summary>
        private void ArrangeNavigator()
        {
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
