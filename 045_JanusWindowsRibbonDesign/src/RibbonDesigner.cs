/*
 * Gives the Ribbon control its Visual Studio design-time behaviour: verbs for adding tabs and
 * opening dialogs, click routing that selects tabs and commands, selection glyphs, and
 * drag-and-drop rearranging of tabs, groups and commands. Initialize hooks the selection service,
 * behavior service, designer host and Ribbon events, and Dispose unhooks them. WndProc decides
 * which mouse messages reach the Ribbon itself and which get the designer's default handling.
 * StartDrag runs a modal DoDragDrop. During it, OnDragOver computes dropTargetCommand and
 * dropTargetIndex and draws arrow glyphs, and OnDragDrop reads those fields to move or copy the
 * dragged item. StartDrag then resets the drag fields.
 */
using System;
using Janus.Windows.Ribbon;
using System.Windows.Forms.Design;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms.Design.Behavior;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using System.Collections;

namespace Janus.Windows.Ribbon.Design
{
    /// <summary>
    /// Designer attached to a Ribbon. Most of the work on Ribbon internals goes through
    /// DesignHelper, and the selection and drop feedback is drawn with Adorner glyphs.
    /// </summary>
    public class RibbonDesigner : ControlDesigner
    {
        /// <summary>
        /// Standard Win32 mouse message identifiers, compared against Message.Msg in WndProc.
        /// </summary>
        private const int WM_MOUSEMOVE = 0x0200;
        private const int WM_LBUTTONDOWN = 0x0201;
        private const int WM_LBUTTONUP = 0x0202;
        private const int WM_LBUTTONDBLCLK = 0x0203;
        private const int WM_RBUTTONDOWN = 0x0204;
        private const int WM_RBUTTONUP = 0x0205;
        private const int WM_MOUSELEAVE = 0x02A3;

        /// <summary>
        /// Set on a button-down and read on the matching button-up to decide whether the release is
        /// also passed straight to the Ribbon.
        /// </summary>
        private bool handleMouseUp;
        private IDesignerHost designerHost;
        private ISelectionService selectionService;
        private BehaviorService behaviorService;
        /// <summary>
        /// Holds the selection glyphs for selected tabs plus the single hover glyph for focusedTab.
        /// </summary>
        private Adorner tabsAdorner;
        /// <summary>
        /// Holds one CommandGlyph per selected command, rebuilt on every selection change.
        /// </summary>
        private Adorner commandsAdorner;
        /// <summary>
        /// Created lazily by AddArrowGlyph when the first drop arrow is needed. StartDrag removes
        /// it and sets it back to null once the drag ends.
        /// </summary>
        private Adorner dropTargetsAdorner;
        /// <summary>
        /// Holds the BackstageGlyph while the backstage menu is open and is emptied when it closes.
        /// </summary>
        private Adorner backstageAdorner;
        /// <summary>
        /// Glyph drawn for the tab under the mouse, kept so the FocusedTab setter can remove it
        /// when the hover moves on.
        /// </summary>
        private RibbonTabGlyph focusedTabGlyph;
        private RibbonTab focusedTab;
        /// <summary>
        /// True only for the duration of the DoDragDrop call in StartDrag. The drag event overrides
        /// reject every drag while it is false.
        /// </summary>
        private bool isDragging;
        /// <summary>
        /// Exactly one of dragTab and dragCommand is set during a drag; OnDragOver and OnDragDrop
        /// test dragTab to tell a tab drag from a command drag.
        /// </summary>
        private RibbonTab dragTab;
        private CommandBase dragCommand;
        /// <summary>
        /// Container or sibling the dragged command is dropped relative to. It stays null for a
        /// group dropped onto an empty tab.
        /// </summary>
        private CommandBase dropTargetCommand;
        /// <summary>
        /// Insertion index for the pending drop, or -1 when the pointer is over no valid target;
        /// OnDragDrop does nothing while it is -1.
        /// </summary>
        private int dropTargetIndex;
        /// <summary>
        /// Group currently flagged with DesignerMouseIn = true, so the flag can be cleared when the
        /// mouse leaves it.
        /// </summary>
        private ISupportsDesignerMouse focusedRibbonGroup;

        /// <summary>
        /// Calls AttachCurrentDomainEvents once when the type is first used, and the instance
        /// constructor calls it again for each designer created.
        /// </summary>
        static RibbonDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public RibbonDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        
        /// <summary>
        /// Builds a new collection on every read. The three verbs call OnCustomize, OnNewTab and
        /// OnAbout.
        /// </summary>
        public override DesignerVerbCollection Verbs
        {
            get
            {
                DesignerVerb[] verbs =
                    new[]
                    {
                        new DesignerVerb("Ribbon Designer...", OnCustomize),
                        new DesignerVerb("New Tab", OnNewTab),
                        new DesignerVerb("About", OnAbout)
                    };
                return new DesignerVerbCollection(verbs);
            }
        }

        /// <summary>
        /// Allows only horizontal resizing: Visible plus left and right sizing, with no move, top
        /// or bottom sizing.
        /// </summary>
        public override SelectionRules SelectionRules
        {
            get
            {
                SelectionRules selectionRules = SelectionRules.Visible;
                selectionRules |= SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
                return selectionRules;
            }
        }

        /// <summary>
        /// Undoes what Initialize and CreateAdorners set up: the three permanent adorners, any
        /// drop-target adorner still alive, the selection and host events, and the Ribbon layout
        /// and backstage handlers. Each step is null-guarded, so it also copes with an Initialize
        /// that stopped part way.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (behaviorService != null)
            {
                behaviorService.Adorners.Remove(tabsAdorner);
                behaviorService.Adorners.Remove(commandsAdorner);
                behaviorService.Adorners.Remove(backstageAdorner);
                if (dropTargetsAdorner != null)
                    behaviorService.Adorners.Remove(dropTargetsAdorner);
            }
            if (selectionService != null)
                selectionService.SelectionChanged -= SelectionService_SelectionChanged;
            if (designerHost != null)
            {
                designerHost.Activated -= OnDesignerHost_Activated;
                designerHost.Deactivated -= OnDesignerHost_Deactivated;
                designerHost.LoadComplete -= designerHost_LoadComplete;
            }
            if (Ribbon != null)
            {
                DesignHelper.RemoveLayoutCompleteHandler(Ribbon, Ribbon_LayoutComplete);
                Ribbon.BackstageOpened -= Ribbon_BackstageOpened;
                Ribbon.BackstageClosed -= Ribbon_BackstageClosed;
            }
            base.Dispose(disposing);
        }

        void designerHost_LoadComplete(object sender, EventArgs e)
        {
            if (Ribbon != null)
                DesignHelper.PerformDesignHostComplete(Ribbon);
        }
        /// <summary>
        /// The designed control cast to Ribbon. It is null if the component is not a Ribbon, which
        /// is why WndProc and several handlers check it first.
        /// </summary>
        Ribbon Ribbon
        {
            get
            {
                return Control as Ribbon;
            }
        }
        /// <summary>
        /// The getter reports the drag flag. The setter ignores the value it is given and clears
        /// the flag.
        /// </summary>
        internal bool IsDragging
        {
            get
            {
                return isDragging;
            }
            set
            {
                isDragging = false;
            }
        }
        /// <summary>
        /// Reads the selection service afresh on each call and is true as soon as any selected
        /// component is a CommandBase.
        /// </summary>
        internal bool IsCommandSelected
        {
            get
            {
                ISelectionService sS = (ISelectionService)GetService(typeof(ISelectionService));
                if (sS != null && sS.SelectionCount > 0)
                {
                    foreach (Component comp in sS.GetSelectedComponents())
                        if (comp is Janus.Windows.Ribbon.CommandBase)
                            return true;
                }
                return false;
            }
        }
        
        /// <summary>
        /// Probes the component change service by announcing a change with null component and
        /// member. Any exception from that call is reported as locked; no service, or no exception,
        /// gives false.
        /// </summary>
        internal bool Locked
        {
            get
            {
                try
                {
                    IComponentChangeService iccs = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                    if (iccs != null)
                        iccs.OnComponentChanging(null, null);
                    return false;
                }
                catch { return true; }
            }
        }

        internal ISelectionService SelectionService
        {
            get
            {
                return selectionService;
            }
        }
        
        /// <summary>
        /// Creates the tab through the designer host so it is sited and serialized. Its caption is
        /// numbered from the current count, so with 2 tabs the new one is "Tab 3". SetDirty then
        /// raises change notifications for the Ribbon's Tabs property.
        /// </summary>
        void OnNewTab(object sender, EventArgs e)
        {
            RibbonTab tab = (RibbonTab)(designerHost.CreateComponent(typeof(RibbonTab)));
            tab.Text = "Tab " + (Ribbon.Tabs.Count + 1);
            Ribbon.Tabs.Add(tab);
            SetDirty(Ribbon, "Tabs");
        }
        /// <summary>
        /// The document is marked changed only when the dialog returns OK.
        /// </summary>
        void OnCustomize(object sender, EventArgs e)
        {
            DialogResult result = DesignHelper.ShowRibbonDesigner(Ribbon);
            if (result == DialogResult.OK)
                SetDirty();
        }
        void OnAbout(object sender, EventArgs e)
        {
            DesignHelper.ShowAboutBox(Ribbon);
        }
        /// <summary>
        /// Replaces the whole selection with this one component. Returns true only if the selection
        /// service then holds exactly one component, which WndProc uses to decide whether to pass
        /// the click on to the Ribbon.
        /// </summary>
        internal bool SelectComponent(Component component)
        {
            ISelectionService sS = (ISelectionService)GetService(typeof(ISelectionService));
            if (sS != null)
            {
                ArrayList list = new ArrayList();
                list.Add(component);
                sS.SetSelectedComponents(list);
                return sS.SelectionCount == 1;
            }
            return false;
        }

        /// <summary>
        /// Mouse routing. DefWndProc hands a message straight to the Ribbon, so it can switch tabs,
        /// open menus and so on; base.WndProc gives the designer's default handling instead, such
        /// as selecting or moving the whole control. Each handled branch returns early so a message
        /// is never processed twice. Cursor.Position is converted to Ribbon client coordinates
        /// because the hit tests take client points.
        /// </summary>
        protected override void WndProc(ref Message m)
        {
            if (Ribbon == null)
            {
                base.WndProc(ref m);
                return;
            }
            Point point;
            int type;

            switch (m.Msg)
            {
                // The mouse has left the window. The designer-mouse state and the hovered group
                // are cleared only when the current cursor point hits test type 0. For any other
                // type, they stay as they are.
                case WM_MOUSELEAVE:
                    point = Ribbon.PointToClient(Cursor.Position);
                    type = DesignHelper.HitTest(Ribbon,point);
                    if (type == 0)
                    {
                        DesignHelper.SetDesignerMouse(Ribbon, false);
                        FocusedRibbonGroup = null;
                    }
                    break;
                // Every move turns designer-mouse mode on and refreshes the hover state. The tab
                // and group setters ignore repeated values, so no glyph is rebuilt while the
                // pointer stays on the same item.
                case WM_MOUSEMOVE:
                    DesignHelper.SetDesignerMouse(Ribbon, true);
                    point = Ribbon.PointToClient(Cursor.Position);
                    FocusedTab = Ribbon.GetTabAt(point.X, point.Y);
                    ISupportsDesignerMouse rg = DesignHelper.GetRibbonGroup(Ribbon, point);
                    FocusedRibbonGroup = rg;
                    break;
                case WM_LBUTTONDOWN:
                case WM_RBUTTONDOWN:
                    point = Ribbon.PointToClient(Cursor.Position);
                    type = DesignHelper.HitTest(Ribbon,point);

                    // The value returned by DesignHelper.HitTest picks the branch. Each branch
                    // sets handleMouseUp to say whether the matching button-up should also reach
                    // the Ribbon.
                    switch (type)
                    {
                        // A click on a tab first selects that tab component. Only if that
                        // selection succeeds does the click reach the Ribbon. For a right click,
                        // the tab is also made the Ribbon's selected tab, so its groups show.
                        case 1:
                        case 4:
                            handleMouseUp = true;
                            RibbonTab tab = Ribbon.GetTabAt(point);
                            if (tab != null)
                            {
                                if (SelectComponent(tab))
                                {
                                    DefWndProc(ref m);
                                    if (m.Msg == WM_RBUTTONDOWN)
                                        Ribbon.SelectedTab = tab;
                                    
                                    return;
                                }
                            }
                            else
                            {
                                DefWndProc(ref m);
                                return;
                            }
                            break;
                        // Opens the file menu only when ControlBoxMode is FileMenuAndControlBox,
                        // or Automatic with the Office2007 style. In every other case the message
                        // falls through to base.WndProc.
                        case 7:
                            if (Ribbon.ControlBoxMode == ControlBoxMode.FileMenuAndControlBox ||
                                Ribbon.ControlBoxMode == ControlBoxMode.Automatic &&  Ribbon.VisualStyle == VisualStyle.Office2007)
                            {
                                DesignHelper.ShowFileMenu(Ribbon);
                                handleMouseUp = true;
                            }
                            break;
                        case 8:
                            handleMouseUp = true;
                            DefWndProc(ref m);
                            return;
                        // Selects the Ribbon's current tab, then lets the Ribbon handle the click.
                        // With no selected tab, the message falls through to base.WndProc.
                        case 2:
                            handleMouseUp = true;
                            if (Ribbon.SelectedTab != null)
                            {
                                SelectComponent(Ribbon.SelectedTab);

                                DefWndProc(ref m);
                                return;
                            }
                            break;
                        // Same pattern as for tabs, but with the command under the point. A failed
                        // selection falls through to the designer, and no command at all sends the
                        // click to the Ribbon.
                        case 3:
                            handleMouseUp = true;
                            CommandBase command = Ribbon.GetCommandAt(point);
                            if (command != null)
                            {
                                if (SelectComponent(command))
                                {
                                    DefWndProc(ref m);
                                    return;
                                }
                            }
                            else
                            {
                                DefWndProc(ref m);
                                return;
                            }
                            break;
                        // Type 0 clears handleMouseUp, so the release goes to the designer
                        // together with the press.
                        case 0:
                            handleMouseUp = false;
                            break;
                        case 5:
                            DefWndProc(ref m);
                            handleMouseUp = true;
                            break;

                    }
                    break;
                // Only a double click on hit type 7 goes to the Ribbon; every other double click
                // keeps the designer's default handling.
                case WM_LBUTTONDBLCLK:
                    point = Ribbon.PointToClient(Cursor.Position);
                    type = DesignHelper.HitTest(Ribbon, point);
                    if (type == 7)
                    {
                        DefWndProc(ref m);
                        return;
                    }
                    break;
                // A release over hit type 7 is swallowed entirely. Otherwise, when the press was
                // routed to the Ribbon, the release goes there too unless the designer is Locked,
                // in which case the designer gets it.
                case WM_LBUTTONUP:
                case WM_RBUTTONUP:
                    point = Ribbon.PointToClient(Cursor.Position);
                    type = DesignHelper.HitTest(Ribbon,point);
                    if (type == 7)
                        return;
                    if (handleMouseUp)
                    {
                        if (!Locked)
                        {
                            DefWndProc(ref m);
                            return;
                        }
                        else
                        {
                            base.WndProc(ref m);
                            return;
                        }
                    }
                    break;
            }
            base.WndProc(ref m);
        }

        /// <summary>
        /// base.Initialize must run first, since it sets Control, and Ribbon is read from Control.
        /// The selection service and designer host are used without a null check, so this code
        /// needs both to be available at this point.
        /// </summary>
        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            DesignHelper.SetDesigner(Ribbon, this);
            DesignHelper.AddLayoutCompleteHandler(Ribbon, Ribbon_LayoutComplete);
            Ribbon.BackstageOpened += Ribbon_BackstageOpened;
            Ribbon.BackstageClosed += Ribbon_BackstageClosed;
            selectionService = (ISelectionService)GetService(typeof(ISelectionService));
            behaviorService = (BehaviorService)GetService(typeof(BehaviorService));
            designerHost = (IDesignerHost)GetService(typeof(IDesignerHost));
            selectionService.SelectionChanged += SelectionService_SelectionChanged;
            CreateAdorners();
            designerHost.Activated += OnDesignerHost_Activated;
            designerHost.Deactivated += OnDesignerHost_Deactivated;
            designerHost.LoadComplete += designerHost_LoadComplete;
        }

        /// <summary>
        /// Removes the backstage glyph and repaints when the Ribbon reports its backstage menu
        /// closed.
        /// </summary>
        void Ribbon_BackstageClosed(object sender, EventArgs e)
        {
            backstageAdorner.Glyphs.Clear();
            backstageAdorner.Invalidate();
        }

        /// <summary>
        /// Adds a glyph for the Ribbon's BackstageMenu each time the backstage opens.
        /// Ribbon_BackstageClosed clears it again.
        /// </summary>
        void Ribbon_BackstageOpened(object sender, EventArgs e)
        {
            BackstageGlyph bsGlyph = new BackstageGlyph(behaviorService, this, Ribbon, Ribbon.BackstageMenu);
            backstageAdorner.Glyphs.Add(bsGlyph);
            backstageAdorner.Invalidate();
        }

        /// <summary>
        /// Creates the three permanent adorners. They stay registered with the behavior service
        /// until Dispose removes them.
        /// </summary>
        private void CreateAdorners()
        {
            tabsAdorner = new Adorner();
            commandsAdorner = new Adorner();
            backstageAdorner = new Adorner();
            behaviorService.Adorners.Add(tabsAdorner);
            behaviorService.Adorners.Add(commandsAdorner);
            behaviorService.Adorners.Add(backstageAdorner);
            tabsAdorner.Enabled = true;
            commandsAdorner.Enabled = true;
            backstageAdorner.Enabled = true;
        }
        /// <summary>
        /// Runs only when a Ribbon is newly dropped onto a form. It gives the Ribbon one default
        /// tab if it has none, so a fresh Ribbon is never empty.
        /// </summary>
        public override void InitializeNewComponent(System.Collections.IDictionary defaultValues)
        {
            base.InitializeNewComponent(defaultValues);
            if (Control != null)
            {
                Ribbon ribbon = (Ribbon)Control;
                if (ribbon.Tabs.Count == 0)
                    ribbon.Tabs.Add(CreateDefaultTab());
            }
        }

        /// <summary>
        /// Created through the host so the tab is a sited component serialized with the form.
        /// </summary>
        private RibbonTab CreateDefaultTab()
        {
            RibbonTab tab = (RibbonTab)(designerHost.CreateComponent(typeof(RibbonTab)));
            tab.Text = "Tab 1";

            return tab;
        }
        /// <summary>
        /// Hides or shows the Ribbon's child menus as the designer window loses or gains
        /// activation.
        /// </summary>
        void OnDesignerHost_Deactivated(object sender, EventArgs e)
        {
            DesignHelper.SetChildMenuVisibility(Ribbon,false);
        }
        void OnDesignerHost_Activated(object sender, EventArgs e)
        {
            DesignHelper.SetChildMenuVisibility(Ribbon,true);
        }
        /// <summary>
        /// Rebuilds the tab glyphs and command glyphs from the new selection, then lets the Ribbon
        /// react through DesignHelper.
        /// </summary>
        void SelectionService_SelectionChanged(object sender, EventArgs e)
        {
            AddSelectedTabs(selectionService);
            AddSelectedCommands(selectionService);
            if (Ribbon != null)
                DesignHelper.PerformDesignModeSelectionChanged(Ribbon,selectionService);
        }

        /// <summary>
        /// One CommandGlyph per selected command. A command whose owner is a DropDownCommand,
        /// unless that owner is a LivePreviewButton, is replaced by walking up the owner chain
        /// until the owner is no longer a DropDownCommand. So with dropdown D holding sub-dropdown
        /// E holding item F, selecting F draws the glyph on D. No glyphs are made while the Ribbon
        /// is minimized.
        /// </summary>
        private void AddSelectedCommands(ISelectionService sS)
        {
            commandsAdorner.Glyphs.Clear();
            if (sS != null)
            {
                foreach (Component comp in sS.GetSelectedComponents())
                {

                    if (comp is CommandBase)
                    {
                        CommandBase com = comp as CommandBase;
                        Component owner = DesignHelper.GetOwner(com);
                        if (owner is DropDownCommand && DesignHelper.GetCommandType(owner) != CommandType.LivePreviewButton)
                        {
                            com = DesignHelper.GetOwner(com) as CommandBase;
                            while (com != null && DesignHelper.GetOwner(com) is DropDownCommand)
                                com = DesignHelper.GetOwner(com) as CommandBase;
                        }
                        if (com != null && !Ribbon.Minimized)
                        {
                            CommandGlyph cg = new CommandGlyph(behaviorService, this, Ribbon, com);
                            commandsAdorner.Glyphs.Add(cg);
                        }
                    }
                }
            }
            // Forces every new glyph to repaint at its current bounds.
            if (commandsAdorner != null)
            {
                foreach (CommandGlyph cg in commandsAdorner.Glyphs)
                    cg.Invalidate();
            }
        }

        /// <summary>
        /// Clearing FocusedTab first drops the hover glyph and resets focusedTab, so the next mouse
        /// move adds a fresh hover glyph after Glyphs.Clear. Selected tabs get glyphs created with
        /// true, hover glyphs with false.
        /// </summary>
        private void AddSelectedTabs(ISelectionService sS)
        {
            FocusedTab = null;
            tabsAdorner.Glyphs.Clear();
            if (sS != null)
            {
                foreach (Component comp in sS.GetSelectedComponents())
                {
                    if (comp is RibbonTab)
                    {
                        RibbonTab tab = comp as RibbonTab;
                        RibbonTabGlyph rtg = new RibbonTabGlyph(behaviorService, this, Ribbon, tab, true);
                        tabsAdorner.Glyphs.Add(rtg);
                    }
                }
            }
            tabsAdorner.Invalidate();
        }

        /// <summary>
        /// Hover tab. Setting a new tab removes the previous hover glyph, if the adorner still
        /// holds it, and repaints its area, then adds a glyph for the new tab. Assigning the same
        /// tab again does nothing.
        /// </summary>
        RibbonTab FocusedTab
        {
            get
            {
                return focusedTab;
            }
            set
            {
                if (focusedTab != value)
                {
                    if (focusedTabGlyph != null && tabsAdorner.Glyphs.Contains(focusedTabGlyph))
                    {
                        tabsAdorner.Glyphs.Remove(focusedTabGlyph);
                        tabsAdorner.Invalidate(focusedTabGlyph.Bounds);
                        focusedTabGlyph = null;
                    }
                    focusedTab = value;
                    if (focusedTab != null)
                    {
                        focusedTabGlyph = new RibbonTabGlyph(behaviorService, this, Ribbon, focusedTab, false);
                        tabsAdorner.Glyphs.Add(focusedTabGlyph);
                        tabsAdorner.Invalidate(focusedTabGlyph.Bounds);
                    }
                }
            }
        }
        /// <summary>
        /// Group under the mouse. Its DesignerMouseIn flag is cleared on the old group and set on
        /// the new one. The setter ignores all changes while DesignHelper reports a designer item
        /// pressed, so the highlight stays put during a press.
        /// </summary>
        ISupportsDesignerMouse FocusedRibbonGroup
        {
            get
            {
                return focusedRibbonGroup;
            }

            set
            {
                if (DesignHelper.GetDesignerItemPressed(Ribbon))
                    return;
                if (focusedRibbonGroup != value)
                {
                    if (focusedRibbonGroup != null)
                        focusedRibbonGroup.DesignerMouseIn = false;
                    focusedRibbonGroup = value;
                    if (focusedRibbonGroup != null)
                        focusedRibbonGroup.DesignerMouseIn = true;
                }
            }
        }
        /// <summary>
        /// After the Ribbon re-lays itself out, every command and tab glyph is invalidated so it
        /// repaints at the new bounds.
        /// </summary>
        void Ribbon_LayoutComplete(object sender, EventArgs e)
        {
            if (commandsAdorner != null)
            {
                foreach (CommandGlyph cg in commandsAdorner.Glyphs)
                    cg.Invalidate();
            }
            if (tabsAdorner != null)
            {
                foreach (RibbonTabGlyph cg in tabsAdorner.Glyphs)
                    cg.Invalidate();
            }
        }
        /// <summary>
        /// Raises a changing/changed pair through the component change service for the designer's
        /// own "BackColor" property descriptor, which marks the document as modified. It does
        /// nothing when the service is missing.
        /// </summary>
        void SetDirty()
        {
            IComponentChangeService co = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            if (co != null)
            {
                co.OnComponentChanging(this, TypeDescriptor.GetProperties(this)["BackColor"]);
                co.OnComponentChanged(this, TypeDescriptor.GetProperties(this)["BackColor"], null, null);
            }
        }
        /// <summary>
        /// Same pair of notifications for the named property of the given component. Both old and
        /// new values are passed as null.
        /// </summary>
        internal void SetDirty(Component component,string propertyName)
        {
            IComponentChangeService co = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            if (co != null)
            {
                co.OnComponentChanging(component, TypeDescriptor.GetProperties(component)[propertyName]);
                co.OnComponentChanged(component, TypeDescriptor.GetProperties(component)[propertyName], null, null);
            }
        }
        /// <summary>
        /// Drop feedback while dragging. Holding Ctrl shows the All effect, which leads to a copy
        /// on drop; otherwise Move is shown. Every branch either draws arrows and sets
        /// dropTargetIndex, or clears them and sets -1, so OnDragDrop always sees the latest
        /// target.
        /// </summary>
        protected override void OnDragOver(DragEventArgs e)
        {
            if (isDragging)
            {
                if (e.Data.GetDataPresent(typeof(DragCommandData)))
                {
                    Point clientPoint = Ribbon.PointToClient(new Point(e.X, e.Y));
                    // A tab drag is only valid over another tab. Over anything else the index is
                    // reset to -1 and the arrows are removed.
                    if (dragTab != null)
                    {
                        RibbonTab dropTab = Ribbon.GetTabAt(clientPoint);
                        if (dropTab != null)
                        {
                            if (Control.ModifierKeys == Keys.Control)
                                e.Effect = DragDropEffects.All;
                            else
                                e.Effect = DragDropEffects.Move;
                            SetTabDropTargets(dropTab, clientPoint);
                            return;
                        }
                        else
                        {
                            e.Effect = DragDropEffects.None;
                            dropTargetIndex = -1;
                            RemoveDropTargetGlyphs();
                            return;
                        }
                    }
                    else
                    {
                        CommandBase dropTarget = Ribbon.GetCommandAt(clientPoint);
                        if (CanDropCommand(dropTarget))
                        {
                            if (Control.ModifierKeys == Keys.Control)
                                e.Effect = DragDropEffects.All;
                            else
                                e.Effect = DragDropEffects.Move;

                            SetDropTargets(dropTarget, clientPoint);
                        }
                        else
                        {
                            // Over a tab during a command drag, that tab is selected so its groups
                            // become reachable drop targets.
                            RibbonTab tabTarget = Ribbon.GetTabAt(clientPoint);
                            if (tabTarget != null)
                            {
                                if (tabTarget != Ribbon.SelectedTab)
                                    Ribbon.SelectedTab = tabTarget;
                            }
                            else if (DesignHelper.GetCommandType(dragCommand) == CommandType.RibbonGroup)
                            {
                                if (DesignHelper.GetRibbonBounds(Ribbon).Contains(clientPoint) &&
                                    DesignHelper.GetVisibleGroupsCount(Ribbon) == 0)
                                {
                                    if (Control.ModifierKeys == Keys.Control)
                                        e.Effect = DragDropEffects.All;
                                    else
                                        e.Effect = DragDropEffects.Move;

                                    SetDropTargets(Ribbon.SelectedTab);
                                    return;
                                }
                            }
                            e.Effect = DragDropEffects.None;
                            dropTargetCommand = null;
                            dropTargetIndex = -1;
                            RemoveDropTargetGlyphs();
                        }
                    }
                }
                else
                    e.Effect = DragDropEffects.None;
            }
            else
                e.Effect = DragDropEffects.None;

            base.OnDragOver(e);
        }

        /// <summary>
        /// Accepts only drags started by StartDrag that carry DragCommandData; Ctrl picks the All
        /// effect and otherwise Move is used.
        /// </summary>
        protected override void OnDragEnter(DragEventArgs e)
        {
            if (isDragging)
            {
                if (e.Data.GetDataPresent(typeof(DragCommandData)))
                {
                    if (Control.ModifierKeys == Keys.Control)
                        e.Effect = DragDropEffects.All;
                    else
                        e.Effect = DragDropEffects.Move;
                }
                else
                    e.Effect = DragDropEffects.None;
            }
            else
                e.Effect = DragDropEffects.None;

            base.OnDragEnter(e);
        }

        /// <summary>
        /// Acts only when OnDragOver left a valid index. After the drop it marks the document
        /// changed and selects the dropped item. The selected item is read after DropRibbonTab
        /// runs, because a Ctrl copy replaces dragTab with its clone and the clone is what gets
        /// selected.
        /// </summary>
        protected override void OnDragDrop(DragEventArgs e)
        {
            base.OnDragDrop(e);
            if (isDragging)
            {
                if (e.Data.GetDataPresent(typeof(DragCommandData)))
                {
                    if (dropTargetIndex != -1)
                    {
                        Component selected = null;
                        if (dragTab != null)
                        {
                            DropRibbonTab();
                            selected = dragTab;
                        }
                        else
                        {
                            DropCommand();
                            selected = dragCommand;
                        }
                        SetDirty();
                        ArrayList list = new ArrayList();
                        list.Add(selected);
                        selectionService.SetSelectedComponents(list, SelectionTypes.Replace);
                    }
                }
            }
        }

        /// <summary>
        /// When moving within the same owner, an index past the dragged command is reduced by one
        /// because removing the command shifts later items left. Example: owner items A0 B1 C2 D3,
        /// dragging A to index 3 (before D): after A is removed, D sits at 2, so A is inserted at
        /// 2. With Ctrl the command is cloned and the original stays.
        /// </summary>
        private void DropCommand()
        {
            if (Control.ModifierKeys != Keys.Control && dropTargetCommand != null)
            {
                if (DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand))    
                {
                    if (DesignHelper.GetCommandIndex(dragCommand) < dropTargetIndex)
                        dropTargetIndex--;
                }
            }
            if (dropTargetIndex < 0)
                return;

            string sds = "Move " + dragCommand.Site.Name;
            if (Control.ModifierKeys != Keys.Control)
                DesignHelper.RemoveFromOwner(dragCommand);
            else
            {
                sds = "Copy and move " + dragCommand.Site.Name; 
                dragCommand = (Janus.Windows.Ribbon.CommandBase)dragCommand.Clone();
            }

            // The command is inserted inside the target when the target owns commands, is not a
            // Separator, and the dragged command is not a group. Otherwise it goes next to the
            // target in the target's owner. With no target, only a group can be placed, into the
            // selected tab's groups.
            if (dropTargetCommand != null)
            {
                if (DesignHelper.IsCommandOwner(dropTargetCommand) && DesignHelper.GetCommandType(dragCommand)!= CommandType.RibbonGroup && DesignHelper.GetCommandType(dropTargetCommand) != CommandType.Separator)
                    DesignHelper.InsertCommand(dropTargetCommand, dropTargetIndex, dragCommand);
                else
                    DesignHelper.InsertCommandInOwner(dropTargetCommand, dropTargetIndex, dragCommand);
            }
            else
            {
                if (DesignHelper.GetCommandType(dragCommand) == CommandType.RibbonGroup)
                    Ribbon.SelectedTab.Groups.Insert(dropTargetIndex, dragCommand as RibbonGroup);
            }
        }

        /// <summary>
        /// Uses the same index shift as DropCommand. Example: tabs 0..3, moving tab 1 to index 3:
        /// after removal, index 3 becomes 2, so the tab lands after former tab 2. With Ctrl the tab
        /// is cloned and inserted without removing the original.
        /// </summary>
        private void DropRibbonTab()
        {
            if (Control.ModifierKeys != Keys.Control && dropTargetIndex >= 0)
            {
                if (dragTab.Index < dropTargetIndex)
                    dropTargetIndex--;
            }
            if (dropTargetIndex < 0)
                return;

            string sds = "Move " + dragTab.Site.Name;
            if (Control.ModifierKeys != Keys.Control)
                DesignHelper.RemoveFromOwner(dragTab);
            else
            {
                sds = "Copy and move " + dragTab.Site.Name;
                dragTab = (RibbonTab)dragTab.Clone();
            }
            Ribbon.Tabs.Insert(dropTargetIndex, dragTab);
        }

        internal void ShowBackstageMenu()
        {
            if (Ribbon != null)
            {
                DesignHelper.ShowBackStageMenu(Ribbon);
            }
        }

        /// <summary>
        /// Selection is reduced to this component when more than one is selected. DoDragDrop does
        /// not return until the drag ends, so everything after it is cleanup: the flag, the arrow
        /// adorner and all drag fields are reset. The component is expected to be a CommandBase or
        /// RibbonTab; for anything else, data stays null.
        /// </summary>
        internal void StartDrag(Component component)
        {
            if (selectionService != null)
            {
                if (selectionService.SelectionCount > 1)
                {
                    ArrayList list = new ArrayList();
                    list.Add(component);
                    selectionService.SetSelectedComponents(list, SelectionTypes.Replace);
                }
                
                dropTargetIndex = -1;
                isDragging = true;
                DragCommandData data = null;
                
                if (component is CommandBase)
                {
                    dragCommand = component as CommandBase;
                    data = new DragCommandData(dragCommand);
                }
                else if (component is RibbonTab)
                {
                    dragTab = component as RibbonTab;
                    data = new DragCommandData(dragTab);
                }
                
                Ribbon.DoDragDrop(data, DragDropEffects.All);
                isDragging = false;

                if (dropTargetsAdorner != null)
                {
                    dropTargetsAdorner.Glyphs.Clear();
                    dropTargetsAdorner.Invalidate();
                    behaviorService.Adorners.Remove(dropTargetsAdorner);
                    dropTargetsAdorner = null;
                }
                dropTargetCommand = null;
                dragCommand = null;
                dragTab = null;
            }
        }

        /// <summary>
        /// Hovering the dragged tab itself shows no target. The right half of a tab means "after
        /// it", except when the dragged tab is its right neighbour. The left half means "before
        /// it", except when the dragged tab is its left neighbour. Example with tab 1 dragged:
        /// right half of tab 2 gives 3, left half of tab 2 also gives 3, right half of tab 0 gives
        /// 0.
        /// </summary>
        private void SetTabDropTargets(RibbonTab dropTab, Point clientPoint)
        {
            if (dropTab == dragTab)
                dropTab = null;
            if (dropTab != null)
            {
                int dragIndex = dragTab.Index;
                int dropIndex = dropTab.Index;
                Rectangle rect = dropTab.Bounds;
                if (clientPoint.X >= rect.Right - rect.Width / 2)
                {
                    if (dragIndex - 1 != dropIndex)
                        dropIndex++;
                }
                else
                {
                    if (dragIndex + 1 == dropIndex)
                        dropIndex++;
                }
                // Arrows are redrawn only when the index changes. They sit at the tab's right edge
                // for "after" and left edge for "before", one above the tab pointing down and one
                // below pointing up.
                if (dropIndex != dropTargetIndex)
                {
                    dropTargetIndex = dropIndex;
                    if (dropIndex > dropTab.Index)
                    {
                        Rectangle rect1 = new Rectangle(rect.Right - 4, rect.Top - 5, 10, 10);
                        Rectangle rect2 = new Rectangle(rect.Right - 4, rect.Bottom - 2, 10, 10);
                        AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                    }
                    else
                    {
                        Rectangle rect1 = new Rectangle(rect.X - 6, rect.Top - 5, 10, 10);
                        Rectangle rect2 = new Rectangle(rect.X - 6, rect.Bottom - 2, 10, 10);
                        AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                    }
                }
            }
        }

        /// <summary>
        /// Target for a group dropped onto an empty tab: index 0, with arrows at the left of the
        /// Ribbon bounds. They are drawn only when the index was not already 0.
        /// </summary>
        private void SetDropTargets(RibbonTab tab)
        {
            if (dropTargetIndex != 0)
            {
                dropTargetIndex = 0;
                {
                    Rectangle rect = DesignHelper.GetRibbonBounds(Ribbon);

                    Rectangle rect1 = new Rectangle(rect.X + 4, rect.Top - 5, 10, 10);
                    Rectangle rect2 = new Rectangle(rect.X + 4, rect.Bottom - 7, 10, 10);
                    AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                }
            }
        }

        /// <summary>
        /// A group drag is handed to SetRibbonGroupDropTargets. A container target other than a
        /// Separator is handed to DropOnCommandContainer. Any other command becomes a sibling
        /// target, positioned by the same half-of-bounds rule as tabs.
        /// </summary>
        private void SetDropTargets(CommandBase dropTarget, Point clientPoint)
        {
            if (dropTarget == dragCommand)
                dropTarget = null;

            if (DesignHelper.GetCommandType(dragCommand) == CommandType.RibbonGroup)
            {
                SetRibbonGroupDropTargets(dropTarget, clientPoint);
                return;
            }
            if (dropTarget != null)
            {
                if (DesignHelper.IsCommandOwner(dropTarget) && DesignHelper.GetCommandType(dropTarget)!=CommandType.Separator)
                {
                    DropOnCommandContainer(dropTarget, clientPoint);
                    return;
                }
                dropTargetCommand = dropTarget;
                int index = DesignHelper.GetCommandIndex(dragCommand);
                int dropIndex = DesignHelper.GetCommandIndex(dropTargetCommand);
                Rectangle rect = dropTargetCommand.Bounds;
                Component owner = DesignHelper.GetOwner(dropTargetCommand);
                if (owner != null)
                {
                    // The owner's layout decides whether the left/right or the top/bottom half of
                    // the target is used. The adjacency adjustment applies only when both commands
                    // share an owner, because indexes in different owners are unrelated.
                    if (DesignHelper.IsHorizontalLayout(owner))
                    {
                        if (clientPoint.X >= rect.Right - rect.Width / 2)
                        {
                            if (DesignHelper.GetOwner(dragCommand) != DesignHelper.GetOwner(dropTargetCommand) || index - 1 != dropIndex)
                                dropIndex++;
                        }
                        else
                        {
                            if (DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand) && index + 1 == dropIndex)
                                dropIndex++;
                        }
                        if (dropIndex != dropTargetIndex)
                        {
                            dropTargetIndex = dropIndex;
                            if (dropIndex > DesignHelper.GetCommandIndex(dropTargetCommand))
                            {
                                Rectangle rect1 = new Rectangle(rect.Right - 4, rect.Top - 5, 10, 10);
                                Rectangle rect2 = new Rectangle(rect.Right - 4, rect.Bottom - 2, 10, 10);
                                AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                            }
                            else
                            {
                                Rectangle rect1 = new Rectangle(rect.X - 6, rect.Top - 5, 10, 10);
                                Rectangle rect2 = new Rectangle(rect.X - 6, rect.Bottom - 2, 10, 10);
                                AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                            }
                        }
                    }
                    else
                    {
                        // Vertical layout: the lower half means after. The arrows point inward
                        // from both sides at the bottom edge for "after" or at the top edge for
                        // "before".
                        if (clientPoint.Y >= rect.Bottom - rect.Height / 2)
                        {
                            if (DesignHelper.GetOwner(dragCommand) != DesignHelper.GetOwner(dropTargetCommand) ||index - 1 != dropIndex)
                                dropIndex++;
                        }
                        else
                        {
                            if (DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand) && index + 1 == dropIndex)
                                dropIndex++;
                        }
                        if (dropIndex != dropTargetIndex)
                        {
                            dropTargetIndex = dropIndex;
                            if (dropIndex > DesignHelper.GetCommandIndex(dropTargetCommand))
                            {
                                Rectangle rect1 = new Rectangle(rect.X - 5, rect.Bottom - 10, 10, 10);
                                Rectangle rect2 = new Rectangle(rect.Right - 4, rect.Bottom - 10, 10, 10);
                                AddArrowGlyph(rect1, ArrowDirection.Right, rect2, ArrowDirection.Left);
                            }
                            else
                            {
                                Rectangle rect1 = new Rectangle(rect.X - 5, rect.Top - 5, 10, 10);
                                Rectangle rect2 = new Rectangle(rect.Right - 4, rect.Top - 5, 10, 10);
                                AddArrowGlyph(rect1, ArrowDirection.Right, rect2, ArrowDirection.Left);
                            }
                        }
                    }
                }
            }
            else
            {
                dropTargetIndex = -1;
                RemoveDropTargetGlyphs();
            }
        }

        /// <summary>
        /// Climbs from the hovered command to its enclosing RibbonGroup and uses that group as the
        /// target. The adjacency adjustment is skipped while Ctrl is held, because a copy leaves
        /// the original in place, so dropping right beside it is a real change.
        /// </summary>
        private void SetRibbonGroupDropTargets(CommandBase dropTarget, Point clientPoint)
        {
            while (dropTarget != null && DesignHelper.GetCommandType(dropTarget) != CommandType.RibbonGroup)
                dropTarget = DesignHelper.GetOwner(dropTarget) as CommandBase;
            dropTargetCommand = dropTarget;
            if (dropTargetCommand != null)
            {
                int index = DesignHelper.GetCommandIndex(dragCommand);
                int dropIndex = DesignHelper.GetCommandIndex(dropTargetCommand);
                Rectangle rect = dropTargetCommand.Bounds;
                if (clientPoint.X >= rect.Right - rect.Width / 2)
                {
                    if (Control.ModifierKeys == Keys.Control||DesignHelper.GetOwner(dragCommand) != DesignHelper.GetOwner(dropTargetCommand) || index - 1 != dropIndex)
                        dropIndex++;
                }
                else
                {
                    if (Control.ModifierKeys != Keys.Control && DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand) && index + 1 == dropIndex)
                        dropIndex++;
                }
                if (dropIndex != dropTargetIndex)
                {
                    dropTargetIndex = dropIndex;
                    if (dropIndex > DesignHelper.GetCommandIndex(dropTargetCommand))
                    {
                        Rectangle rect1 = new Rectangle(rect.Right - 4, rect.Top - 5, 10, 10);
                        Rectangle rect2 = new Rectangle(rect.Right - 4, rect.Bottom - 2, 10, 10);
                        AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                    }
                    else
                    {
                        Rectangle rect1 = new Rectangle(rect.X - 6, rect.Top - 5, 10, 10);
                        Rectangle rect2 = new Rectangle(rect.X - 6, rect.Bottom - 2, 10, 10);
                        AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                    }
                }
            }
            else
            {
                dropTargetIndex = -1;
                RemoveDropTargetGlyphs();
            }
        }

        /// <summary>
        /// Asks DesignHelper for the container's items box and the drop position inside it, and
        /// takes the index and arrow rectangle from that drop info. When the container changes, the
        /// index is reset to -1 first, so arrows are redrawn even if the new index matches the old
        /// one.
        /// </summary>
        private void DropOnCommandContainer(CommandBase dropTarget, Point clientPoint)
        {
            object itemsBox = DesignHelper.GetItemsBox(Ribbon, dropTarget);
            if (itemsBox != null)
            {
                object dropInfo = DesignHelper.GetDropInfo(itemsBox, clientPoint, dragCommand);
                if (dropInfo != null)
                {
                    Rectangle rect = DesignHelper.GetDropRect(dropInfo);
                    if (dropTargetCommand != dropTarget)
                        dropTargetIndex = -1;
                    dropTargetCommand = dropTarget;
                    int dropIndex = DesignHelper.GetDropIndex(dropInfo);
                    if (DesignHelper.IsHorizontalLayout(dropTargetCommand))
                    {
                        if (dropTargetIndex != dropIndex)
                        {
                            dropTargetIndex = dropIndex;
                            Rectangle rect1 = new Rectangle(rect.X + 4, rect.Top - 5, 10, 10);
                            Rectangle rect2 = new Rectangle(rect.X + 4, rect.Bottom - 7, 10, 10);
                            AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                        }
                    }
                    else
                    {
                        if (dropTargetIndex != dropIndex)
                        {
                            dropTargetIndex = dropIndex;
                            Rectangle rect1 = new Rectangle(rect.X + -5, rect.Top + 4, 10, 10);
                            Rectangle rect2 = new Rectangle(rect.Right - 7, rect.Top + 4, 10, 10);
                            AddArrowGlyph(rect1, ArrowDirection.Right, rect2, ArrowDirection.Left);
                        }
                    }
                    return;
                }
            }
            // No items box or drop info means no valid target, and the target, index and arrows
            // are cleared.
            dropTargetCommand = null;
            dropTargetIndex = -1;
            RemoveDropTargetGlyphs();
        }

        /// <summary>
        /// Creates and registers the arrow adorner on first use; otherwise it first removes the old
        /// arrows. So at most one pair of arrows is ever shown, and only the two new glyph bounds
        /// are repainted.
        /// </summary>
        private void AddArrowGlyph(Rectangle rect1, ArrowDirection direction1, Rectangle rect2, ArrowDirection direction2)
        {
            if (dropTargetsAdorner == null)
            {
                dropTargetsAdorner = new Adorner();
                behaviorService.Adorners.Add(dropTargetsAdorner);
                dropTargetsAdorner.Enabled = true;
            }
            else
                RemoveDropTargetGlyphs();
            DropArrowGlyph dag1 = new DropArrowGlyph(behaviorService, Ribbon, rect1, direction1);
            DropArrowGlyph dag2 = new DropArrowGlyph(behaviorService, Ribbon, rect2, direction2);
            dropTargetsAdorner.Glyphs.Add(dag1);
            dropTargetsAdorner.Glyphs.Add(dag2);
            dropTargetsAdorner.Invalidate(dag1.Bounds);
            dropTargetsAdorner.Invalidate(dag2.Bounds);
        }

        /// <summary>
        /// The loop increment leaves i at 0, so each pass removes the first remaining glyph and
        /// repaints its area until the collection is empty.
        /// </summary>
        private void RemoveDropTargetGlyphs()
        {
            if (dropTargetsAdorner != null)
            {
                for (int i = 0; i < dropTargetsAdorner.Glyphs.Count; i--, i++)
                {
                    Glyph g = dropTargetsAdorner.Glyphs[i];
                    dropTargetsAdorner.Glyphs.Remove(g);
                    dropTargetsAdorner.Invalidate(g.Bounds);
                }
            }
        }

        /// <summary>
        /// A hovered group is always accepted for a group drag. For other drags a LivePreviewButton
        /// is rejected. A ButtonGroup, ComboBox or RibbonGroup target is checked as the parent
        /// itself, and any other command is checked through its owner. The drop is allowed if that
        /// parent accepts the dragged command's type.
        /// </summary>
        private bool CanDropCommand(CommandBase dropTarget)
        {
            if ((object)dropTarget != null)
            {
                if (DesignHelper.GetCommandType(dragCommand) == CommandType.RibbonGroup)
                    return true;
                object owner;
                switch (DesignHelper.GetCommandType(dropTarget))
                {
                    case CommandType.LivePreviewButton:
                        return false;
                    case CommandType.ButtonGroup:
                    case CommandType.ComboBox:
                    case CommandType.RibbonGroup:
                        owner = dropTarget;
                        break;
                    default:
                        owner = DesignHelper.GetOwner(dropTarget);
                        break;
                }

                if (DesignHelper.GetCommandType(dropTarget)==CommandType.LivePreviewButton)
                    return false;
                if (owner != null)
                {
                    if (DesignHelper.OwnerCanParentCommandType(owner, DesignHelper.GetCommandType(dragCommand)))
                        return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Public wrappers that expose SetDirty, SelectComponent and Locked outside the assembly.
        /// </summary>
        public void RibbonDesigner_SetDirty(Component component, string propertyName)
        {
            SetDirty(component, propertyName);
        }

        public bool RibbonDesigner_SelectComponent(Component component)
        {
            return SelectComponent(component);
        }

        public bool RibbonDesigner_IsLocked()
        {
            return Locked;
        }
    }
}
