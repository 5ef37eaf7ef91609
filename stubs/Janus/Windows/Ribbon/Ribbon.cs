// Stands in for Janus.Windows.Ribbon.Ribbon (outside code that can't be had): the type that the project's declarations name.
// The ribbon: a tab strip (the file menu button or the backstage menu's tab first, then the tabs left to
// right, each as wide as its text) over the groups of the selected tab, laid left to right with their
// commands; with the backstage open, its bar lists the backstage commands down the left instead.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Ribbon.Design;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.RibbonDesigner, Janus.Windows.Ribbon.Design")]
    public class Ribbon : System.Windows.Forms.UserControl, ISupportInitialize
    {
        internal const int DefaultTabStripHeight = 24;
        internal const int GroupsHeight = 92;
        internal const int CaptionHeight = 16;
        internal const int ControlBoxWidth = 40;
        internal const int BackstageBarWidth = 132;
        internal const int BackstageItemHeight = 26;

        private readonly RibbonItemCollection<RibbonTab> tabs;
        private RibbonTab selectedTab;
        private BackstageMenu backstageMenu;
        private ControlBoxMode controlBoxMode;
        private VisualStyle visualStyle;
        private bool minimized;
        internal bool backstageOpen;
        internal object designer;
        internal bool designerMouse;
        internal bool designerItemPressed;
        internal readonly ChildMenu childMenu = new ChildMenu();
        internal Rectangle controlBoxBounds { get; set; }
        internal Rectangle groupsBounds { get; set; }
        internal Rectangle backstageBarBounds { get; set; }

        public event EventHandler BackstageOpened;
        public event EventHandler BackstageClosed;
        public event EventHandler<CommandEventArgs> CommandClick;
        internal event EventHandler LayoutComplete;

        public Ribbon()
        {
            tabs = new RibbonItemCollection<RibbonTab>(this);
            Dock = DockStyle.Top;
            Height = DefaultTabStripHeight + GroupsHeight;
        }

        private readonly ButtonCommand helpButton = new ButtonCommand();
        private readonly Janus.Windows.Common.JanusSuperTip superTipComponent = new Janus.Windows.Common.JanusSuperTip();

        /// <summary>The backstage menu as the designer writes it (XML).</summary>
        public string BackstageMenuData { get; set; }

        /// <summary>The help button at the right of the tab strip.</summary>
        public ButtonCommand HelpButton
        {
            get { return helpButton; }
        }

        /// <summary>The images the commands' ImageIndex points into.</summary>
        public ImageList ImageList { get; set; }

        /// <summary>The images of the large commands.</summary>
        public ImageList LargeImageList { get; set; }

        public OfficeColorScheme OfficeColorScheme { get; set; }

        public Color OfficeCustomColor { get; set; }

        public bool ShowCustomizeButton { get; set; } = true;

        private int tabStripHeight = DefaultTabStripHeight;
        private bool showControlBoxButton = true;
        private System.Drawing.Icon controlBoxIcon;
        private readonly ControlBoxMenu controlBoxMenu = new ControlBoxMenu();

        /// <summary>The designer's initialization: the layout waits until EndInit.</summary>
        public void BeginInit()
        {
            SuspendLayout();
        }

        public void EndInit()
        {
            ResumeLayout(true);
            Invalidate();
        }

        /// <summary>The height of the tab strip (0 shows the groups alone).</summary>
        public int TabStripHeight
        {
            get { return tabStripHeight; }
            set { tabStripHeight = Math.Max(0, value); PerformLayout(); Invalidate(); }
        }

        /// <summary>Whether the file menu button is shown (where the look or ControlBoxMode has one).</summary>
        public bool ShowControlBoxButton
        {
            get { return showControlBoxButton; }
            set { showControlBoxButton = value; PerformLayout(); Invalidate(); }
        }

        /// <summary>The icon drawn on the file menu button.</summary>
        public System.Drawing.Icon ControlBoxIcon
        {
            get { return controlBoxIcon; }
            set { controlBoxIcon = value; Invalidate(); }
        }

        /// <summary>The menu of the file menu button.</summary>
        public ControlBoxMenu ControlBoxMenu
        {
            get { return controlBoxMenu; }
        }

        /// <summary>Whether the quick-access bar offers its customize menu.</summary>
        public bool ShowQuickCustomizeMenu { get; set; } = true;

        /// <summary>The component that shows the commands' super tips.</summary>
        public Janus.Windows.Common.JanusSuperTip SuperTipComponent
        {
            get { return superTipComponent; }
        }

        public RibbonItemCollection<RibbonTab> Tabs
        {
            get { return tabs; }
        }

        /// <summary>The tab whose groups are shown: the one set, while it is still a tab of the ribbon,
        /// else the first tab.</summary>
        [Browsable(false)]
        public RibbonTab SelectedTab
        {
            get
            {
                if (selectedTab != null && tabs.Contains(selectedTab))
                    return selectedTab;
                return tabs.Count > 0 ? tabs[0] : null;
            }
            set
            {
                selectedTab = value;
                PerformLayout();
                Invalidate();
            }
        }

        public BackstageMenu BackstageMenu
        {
            get { return backstageMenu; }
            set
            {
                if (backstageMenu != null)
                    backstageMenu.owner = null;
                backstageMenu = value;
                if (value != null)
                    value.owner = this;
                PerformLayout();
                Invalidate();
            }
        }

        public ControlBoxMode ControlBoxMode
        {
            get { return controlBoxMode; }
            set { controlBoxMode = value; PerformLayout(); Invalidate(); }
        }

        public VisualStyle VisualStyle
        {
            get { return visualStyle; }
            set { visualStyle = value; PerformLayout(); Invalidate(); }
        }

        /// <summary>Minimized, the ribbon shows its tab strip alone.</summary>
        public bool Minimized
        {
            get { return minimized; }
            set { minimized = value; PerformLayout(); Invalidate(); }
        }

        /// <summary>Whether the tab strip starts with the file menu button (Office 2007 look, or asked for).</summary>
        internal bool ShowsControlBox
        {
            get
            {
                return showControlBoxButton && (controlBoxMode == ControlBoxMode.FileMenuAndControlBox
                    || controlBoxMode == ControlBoxMode.Automatic && visualStyle == VisualStyle.Office2007);
            }
        }

        public RibbonTab GetTabAt(int x, int y)
        {
            return GetTabAt(new Point(x, y));
        }

        /// <summary>The tab (or the backstage menu's tab) whose header holds the point; null elsewhere.</summary>
        public RibbonTab GetTabAt(Point point)
        {
            ArrangeItems();
            if (backstageMenu != null && backstageMenu.bounds.Contains(point))
                return backstageMenu;
            foreach (RibbonTab tab in tabs)
            {
                if (tab.bounds.Contains(point))
                    return tab;
            }
            return null;
        }

        /// <summary>The innermost command shown at the point: a backstage command while the backstage is
        /// open, else a command of the selected tab (a group where the point is on none of its commands).</summary>
        public CommandBase GetCommandAt(Point point)
        {
            ArrangeItems();
            if (backstageOpen && backstageMenu != null)
                return DesignHelper.FindCommand(backstageMenu.Commands, point);
            RibbonTab tab = SelectedTab;
            if (minimized || tab == null)
                return null;
            foreach (RibbonGroup group in tab.Groups)
            {
                CommandBase command = DesignHelper.FindCommand(group.Commands, point);
                if (command != null)
                    return command;
                if (group.Visible && group.bounds.Contains(point))
                    return group;
            }
            return null;
        }

        internal void OpenBackstage()
        {
            if (backstageMenu != null && !backstageOpen)
            {
                backstageOpen = true;
                PerformLayout();
                Invalidate();
                if (BackstageOpened != null)
                    BackstageOpened(this, EventArgs.Empty);
            }
        }

        internal void CloseBackstage()
        {
            if (backstageOpen)
            {
                backstageOpen = false;
                PerformLayout();
                Invalidate();
                if (BackstageClosed != null)
                    BackstageClosed(this, EventArgs.Empty);
            }
        }

        /// <summary>Gives every tab and shown command its bounds; commands not shown get empty ones.</summary>
        internal void ArrangeItems()
        {
            int x = 0;
            controlBoxBounds = ShowsControlBox ? new Rectangle(0, 0, ControlBoxWidth, TabStripHeight) : Rectangle.Empty;
            x = controlBoxBounds.Right;
            if (backstageMenu != null)
            {
                DesignHelper.ClearBounds(backstageMenu.Commands);
                backstageMenu.bounds = ShowsControlBox ? Rectangle.Empty : TabHeader(backstageMenu.Text, ref x);
            }
            foreach (RibbonTab tab in tabs)
            {
                foreach (RibbonGroup group in tab.Groups)
                {
                    group.bounds = Rectangle.Empty;
                    DesignHelper.ClearBounds(group.Commands);
                }
                tab.bounds = TabHeader(tab.Text, ref x);
            }
            int bodyHeight = Math.Max(0, ClientSize.Height - TabStripHeight);
            groupsBounds = Rectangle.Empty;
            backstageBarBounds = Rectangle.Empty;
            if (backstageOpen && backstageMenu != null)
            {
                backstageBarBounds = new Rectangle(0, TabStripHeight, BackstageBarWidth, bodyHeight);
                int y = backstageBarBounds.Top + 4;
                foreach (CommandBase command in backstageMenu.Commands)
                {
                    if (!command.Visible)
                        continue;
                    command.bounds = new Rectangle(4, y, BackstageBarWidth - 8, BackstageItemHeight);
                    y += BackstageItemHeight + 2;
                }
                return;
            }
            if (minimized)
                return;
            groupsBounds = new Rectangle(0, TabStripHeight, ClientSize.Width, bodyHeight);
            RibbonTab selected = SelectedTab;
            if (selected == null)
                return;
            int groupX = 2;
            foreach (RibbonGroup group in selected.Groups)
            {
                if (!group.Visible)
                    continue;
                int top = groupsBounds.Top + 2;
                int height = Math.Max(0, groupsBounds.Height - 4);
                int commandX = groupX + 4;
                foreach (CommandBase command in group.Commands)
                {
                    if (command.Visible)
                        commandX += ArrangeCommand(command, commandX, top + 2, Math.Max(0, height - CaptionHeight - 4)) + 2;
                }
                int width = Math.Max(commandX - groupX + 2, TextRenderer.MeasureText(group.Text, Font).Width + 12);
                group.bounds = new Rectangle(groupX, top, width, height);
                groupX += width + 2;
            }
        }

        private Rectangle TabHeader(string text, ref int x)
        {
            Rectangle header = new Rectangle(x, 0, TextRenderer.MeasureText(text, Font).Width + 20, TabStripHeight);
            x = header.Right;
            return header;
        }

        /// <summary>Lays a command at x, y: a button group or box holds its commands side by side, a
        /// separator is a thin bar, any other command is as wide as its text; returns the width.</summary>
        private int ArrangeCommand(CommandBase command, int x, int y, int height)
        {
            int width;
            if (command.ChildCommands != null && !(command is DropDownCommand))
            {
                int childX = x + 2;
                foreach (CommandBase child in command.ChildCommands)
                {
                    if (child.Visible)
                        childX += ArrangeCommand(child, childX, y + 2, Math.Max(0, height - 4)) + 2;
                }
                width = Math.Max(childX - x, 12);
            }
            else if (command is SeparatorCommand)
                width = 6;
            else
                width = Math.Max(24, TextRenderer.MeasureText(command.Text, Font).Width + 12);
            command.bounds = new Rectangle(x, y, width, height);
            return width;
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            ArrangeItems();
            if (LayoutComplete != null)
                LayoutComplete(this, EventArgs.Empty);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            designerItemPressed = designerMouse && GetCommandAt(e.Location) != null;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            designerItemPressed = false;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            ArrangeItems();
            Graphics g = e.Graphics;
            if (!controlBoxBounds.IsEmpty)
            {
                g.FillEllipse(SystemBrushes.Highlight, controlBoxBounds.X + 8, 0, TabStripHeight, TabStripHeight - 1);
                if (controlBoxIcon != null && TabStripHeight > 2)
                    g.DrawIcon(controlBoxIcon, new Rectangle(controlBoxBounds.X + 10, 1, TabStripHeight - 2, TabStripHeight - 2));
            }
            if (backstageMenu != null && !backstageMenu.bounds.IsEmpty)
            {
                g.FillRectangle(SystemBrushes.Highlight, backstageMenu.bounds);
                TextRenderer.DrawText(g, backstageMenu.Text, Font, backstageMenu.bounds, SystemColors.HighlightText);
            }
            foreach (RibbonTab tab in tabs)
            {
                if (tab == SelectedTab && !backstageOpen)
                    g.DrawRectangle(SystemPens.ControlDark, tab.bounds.X, tab.bounds.Y + 2, tab.bounds.Width - 1, tab.bounds.Height - 2);
                TextRenderer.DrawText(g, tab.Text, Font, tab.bounds, ForeColor);
            }
            if (backstageOpen && backstageMenu != null)
            {
                foreach (CommandBase command in backstageMenu.Commands)
                    TextRenderer.DrawText(g, command.Text, Font, command.bounds, ForeColor, TextFormatFlags.VerticalCenter);
            }
            RibbonTab selected = SelectedTab;
            if (backstageOpen || minimized || selected == null)
                return;
            foreach (RibbonGroup group in selected.Groups)
            {
                if (group.bounds.IsEmpty)
                    continue;
                g.DrawRectangle(group.DesignerMouseIn ? SystemPens.Highlight : SystemPens.ControlDark, group.bounds.X, group.bounds.Y, group.bounds.Width - 1, group.bounds.Height - 1);
                Rectangle caption = new Rectangle(group.bounds.X, group.bounds.Bottom - CaptionHeight, group.bounds.Width, CaptionHeight);
                TextRenderer.DrawText(g, group.Text, Font, caption, ForeColor);
                PaintCommands(g, group.Commands);
            }
        }

        private void PaintCommands(Graphics g, RibbonItemCollection<CommandBase> commands)
        {
            foreach (CommandBase command in commands)
            {
                if (command.bounds.IsEmpty)
                    continue;
                if (command.ChildCommands != null && !(command is DropDownCommand))
                    PaintCommands(g, command.ChildCommands);
                else if (command is SeparatorCommand)
                    g.DrawLine(SystemPens.ControlDark, command.bounds.X + 3, command.bounds.Y, command.bounds.X + 3, command.bounds.Bottom);
                else
                    TextRenderer.DrawText(g, command.Text, Font, command.bounds, ForeColor);
            }
        }
    }
}
