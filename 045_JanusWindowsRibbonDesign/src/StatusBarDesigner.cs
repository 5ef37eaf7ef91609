/*
 * Provides design-time behavior for a RibbonStatusBar: it routes mouse messages so that clicks
 * select the commands inside the bar, draws selection glyphs around selected commands, and lets
 * commands be dragged to a new position or copied there. Initialize connects the selection
 * service, behavior service and designer host, and Dispose disconnects them. A drag begins in
 * StartDrag, which calls DoDragDrop. While that call runs, OnDragOver chooses a target command and
 * index and draws arrow glyphs, and OnDragDrop moves or copies the command. The fields
 * dragCommand, dropTargetCommand and dropTargetIndex carry this state between the steps, and
 * StartDrag resets them when DoDragDrop returns.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Windows.Forms.Design.Behavior;

namespace Janus.Windows.Ribbon.Design
{
    public class StatusBarDesigner : ControlDesigner
    {
        #region Private members

        /// <summary>
        /// Set on a button-down message to decide whether the matching button-up goes to the
        /// control's own window procedure instead of the default designer handling.
        /// </summary>
        bool handleMouseUp = false;

        IDesignerHost designerHost;

        ISelectionService selectionService;

        BehaviorService behaviorService;

        /// <summary>
        /// Holds one CommandGlyph for each selected command; it is rebuilt on every selection
        /// change and removed in Dispose.
        /// </summary>
        Adorner commandsAdorner;

        /// <summary>
        /// Holds the pair of arrow glyphs that mark the current drop position; AddArrowGlyph
        /// creates it on first use and StartDrag removes it when the drag ends.
        /// </summary>
        Adorner dropTargetsAdorner;

        /// <summary>
        /// True only while StartDrag is inside DoDragDrop, so the drag handlers accept only drags
        /// that this designer began.
        /// </summary>
        bool isDragging = false;

        /// <summary>
        /// The command being dragged; after a Ctrl drop it is replaced by the clone that was
        /// inserted.
        /// </summary>
        CommandBase dragCommand;

        /// <summary>
        /// The command the drop position refers to: a sibling, a container or a ribbon group,
        /// depending on the case chosen in SetDropTargets.
        /// </summary>
        CommandBase dropTargetCommand;

        /// <summary>
        /// Insertion index for the drop, or -1 when the pointer is over no valid target; OnDragDrop
        /// ignores the drop while it is -1.
        /// </summary>
        int dropTargetIndex = -1;

        /// <summary>
        /// The panel under the pointer that currently has DesignerMouseIn set, kept so the flag can
        /// be cleared when the pointer moves to another panel or leaves the bar.
        /// </summary>
        ISupportsDesignerMouse focusedPanelHandler;

        #endregion

        #region Constructors

        public StatusBarDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        #endregion

        #region Public properties

        /// <summary>
        /// A new collection is built on every read; the first verb opens the status bar designer
        /// dialog and the second the about box.
        /// </summary>
        public override DesignerVerbCollection Verbs
        {
            get
            {
                DesignerVerb[] verbs =
                  {
                    new DesignerVerb("StatusBar Designer...", OnCustomize),
                    new DesignerVerb("About", OnAbout)
                };

                return new DesignerVerbCollection(verbs);
            }
        }

        #endregion

        #region Protected methods

        /// <summary>
        /// Releases the unmanaged resources used by the System.Windows.Forms.Design.ControlDesigner and optionally releases the managed resources.
        /// </summary>
        /// <param name="disposing">true to release both managed and unmanaged resources; false to release only unmanaged resources.</param>
        protected override void Dispose(bool disposing)
        {
            // Removes both adorners and unhooks the selection, host and layout handlers added in
            // Initialize, so the design surface stops calling into this designer once it is
            // disposed.
            if (behaviorService != null)
            {
                behaviorService.Adorners.Remove(commandsAdorner);

                if (dropTargetsAdorner != null)
                    behaviorService.Adorners.Remove(dropTargetsAdorner);
            }

            if (selectionService != null)
                selectionService.SelectionChanged -= new EventHandler(SelectionService_SelectionChanged);

            if (designerHost != null)
            {
                designerHost.Activated -= new EventHandler(OnDesignerHost_Activated);
                designerHost.Deactivated -= new EventHandler(OnDesignerHost_Deactivated);
            }

            if (StatusBar != null)
            {
                DesignHelper.RemoveLayoutCompleteHandler(StatusBar, StatusBar_LayoutComplete);
            }

            base.Dispose(disposing);
        }

        #endregion

        #region Private properties

        /// <summary>
        /// Null when the designed control is not a RibbonStatusBar; WndProc then passes every
        /// message straight to the base designer.
        /// </summary>
        private RibbonStatusBar StatusBar
        {
            get { return Control as RibbonStatusBar; }
        }

        private ISupportsDesignerMouse FocusedPanelHandler
        {
            get { return focusedPanelHandler; }
            // Does nothing while a designer item is pressed, so the highlight stays on the pressed
            // panel; otherwise it moves the DesignerMouseIn flag from the old panel to the new
            // one, and only when the panel actually changes.
            set
            {
                if (DesignHelper.GetDesignerItemPressed(StatusBar))
                    return;

                if (focusedPanelHandler != value)
                {
                    if (focusedPanelHandler != null)
                        focusedPanelHandler.DesignerMouseIn = false;

                    focusedPanelHandler = value;

                    if (focusedPanelHandler != null)
                        focusedPanelHandler.DesignerMouseIn = true;
                }
            }
        }

        #endregion

        #region Internal properties

        internal bool IsDragging
        {
            get { return isDragging; }
            set { isDragging = false; }
        }

        /// <summary>
        /// True when at least one selected component is a CommandBase; false when there is no
        /// selection service or nothing is selected.
        /// </summary>
        internal bool IsCommandSelected
        {
            get
            {
                ISelectionService sS = (ISelectionService)GetService(typeof(ISelectionService));

                if (sS != null && sS.SelectionCount > 0)
                {
                    foreach (Component c in sS.GetSelectedComponents())
                    {
                        if (c is CommandBase)
                            return true;
                    }
                }

                return false;
            }
        }

        /// <summary>
        /// Asks the change service to announce a change on the status bar. If that call throws, for
        /// example because the change is refused, the bar counts as locked and clicks on it get
        /// only the default designer handling. With no change service the bar counts as unlocked.
        /// </summary>
        internal bool Locked
        {
            get
            {
                IComponentChangeService ccs = (IComponentChangeService)GetService(typeof(IComponentChangeService));

                try
                {
                    if (ccs != null)
                        ccs.OnComponentChanging(StatusBar, null);

                    return false;
                }
                catch
                {
                    return true;
                }
            }
        }

        internal ISelectionService SelectionService
        {
            get { return selectionService; }
        }

        #endregion

        #region Handlers for control events

        /// <summary>
        /// Marks the designer dirty only when the dialog closes with OK, so cancelling the dialog
        /// leaves the document unchanged.
        /// </summary>
        private void OnCustomize(object sender, EventArgs e)
        {
            DialogResult result = DesignHelper.ShowRibbonDesigner(StatusBar);
            if (result == DialogResult.OK)
                SetDirty();
        }

        private void OnAbout(object sender, EventArgs e)
        {
            DesignHelper.ShowAboutBox(StatusBar);
        }

        #endregion

        #region Internal methods

        /// <summary>
        /// Replaces the whole selection with this one component and returns true only if exactly
        /// one component is selected afterwards; returns false when there is no selection service.
        /// </summary>
        internal bool SelectComponent(Component component)
        {
            ISelectionService sS = (ISelectionService)GetService(typeof(ISelectionService));

            if (sS != null)
            {
                ArrayList components = new ArrayList();
                components.Add(component);
                sS.SetSelectedComponents(components);

                return (sS.SelectionCount == 1);
            }

            return false;
        }

        #endregion

        #region Private methods

        /// <summary>
        /// A click that hits a command selects that command and goes to the control's own window
        /// procedure with DefWndProc. This skips the base designer handling, which would otherwise
        /// treat the click as a click on the status bar. Mouse movement updates the hovered panel.
        /// Every message that does not return early reaches base.WndProc at the end.
        /// </summary>
        protected override void WndProc(ref Message m)
        {
            if (StatusBar == null)
            {
                base.WndProc(ref m);
                return;
            }

            switch (m.Msg)
            {
                case Utils.WM_LBUTTONDOWN:
                case Utils.WM_RBUTTONDOWN:
                    {
                        // When the bar is locked, the click goes only to the base designer, so no
                        // command inside the bar is selected.
                        if (Locked)
                        {
                            base.WndProc(ref m);
                            return;
                        }

                        Point mouseLoc = StatusBar.PointToClient(Cursor.Position);

                        int index = DesignHelper.HitTest(StatusBar, mouseLoc);

                        // Only four hit codes are handled here; every other code falls through to
                        // base handling and leaves handleMouseUp unchanged.
                        switch (index)
                        {
                            case Utils.HitTest_BackstageMenuButton:
                                break;
                            case Utils.HitTest_Command:
                                {
                                    // Set before the selection attempt so that the matching
                                    // button-up also bypasses the base designer.
                                    handleMouseUp = true;

                                    CommandBase c = DesignHelper.GetCommandAt(StatusBar, mouseLoc);
                                    if (c != null)
                                    {
                                        // If selecting the command fails, the break below sends
                                        // the click on to base.WndProc as well.
                                        if (SelectComponent(c))
                                        {
                                            this.DefWndProc(ref m);
                                            return;
                                        }
                                    }
                                    else
                                    {
                                        // A command hit with no command found at that point still
                                        // goes only to the control.
                                        this.DefWndProc(ref m);
                                        return;
                                    }
                                }
                                break;
                            case Utils.HitTest_None:
                                handleMouseUp = false;
                                break;
                            case Utils.HitTest_RibbonScrollButton:
                                // The scroll button gets the control's own handling first and
                                // then, after the break, the base designer handling as well.
                                this.DefWndProc(ref m);
                                handleMouseUp = true;
                                break;
                        }
                    }
                    break;
                case Utils.WM_LBUTTONUP:
                case Utils.WM_RBUTTONUP:
                    // Pairs with the flag set on button-down, so a click that went to the control
                    // also has its button-up handled there.
                    if (handleMouseUp)
                    {
                        this.DefWndProc(ref m);
                        return;
                    }
                    break;
                // Double clicks get no control handling and go only to the base designer.
                case Utils.WM_LBUTTONDBLCLK:
                    break;
                case Utils.WM_MOUSEMOVE:
                    {
                        // Tells the bar that the designer pointer is over it, then finds the panel
                        // under the cursor so that FocusedPanelHandler can highlight it.
                        DesignHelper.SetDesignerMouse(this.StatusBar, true);

                        Point mouseLoc = StatusBar.PointToClient(Cursor.Position);
                        ISupportsDesignerMouse pH = DesignHelper.GetPanelHandler(StatusBar, mouseLoc);
                        this.FocusedPanelHandler = pH;
                    }
                    break;
                case Utils.WM_MOUSELEAVE:
                    {
                        // Clears the pointer flag and the highlighted panel when the mouse leaves
                        // the bar.
                        DesignHelper.SetDesignerMouse(this.StatusBar, false);
                        this.FocusedPanelHandler = null;
                    }
                    break;
            }

            base.WndProc(ref m);
        }

        /// <summary>
        /// Initializes the designer with the specified component.
        /// </summary>
        /// <param name="component">The <see cref="T:System.ComponentModel.IComponent"></see> to associate with the designer.</param>
        public override void Initialize(IComponent component)
        {
            // base.Initialize must run first, because it sets Control, which the StatusBar
            // property reads in every following step.
            base.Initialize(component);

            DesignHelper.SetDesigner(StatusBar, this);
            DesignHelper.AddLayoutCompleteHandler(StatusBar, StatusBar_LayoutComplete);

            // The three services are used below without null checks, so Initialize depends on the
            // host providing all of them.
            selectionService = (ISelectionService)GetService(typeof(ISelectionService));
            behaviorService = (BehaviorService)GetService(typeof(BehaviorService));
            designerHost = (IDesignerHost)GetService(typeof(IDesignerHost));

            selectionService.SelectionChanged += new EventHandler(SelectionService_SelectionChanged);

            // Needs behaviorService, so it runs after the service lookups.
            CreateAdorners();

            designerHost.Activated += new EventHandler(OnDesignerHost_Activated);
            designerHost.Deactivated += new EventHandler(OnDesignerHost_Deactivated);
        }

        private void CreateAdorners()
        {
            commandsAdorner = new Adorner();
            behaviorService.Adorners.Add(commandsAdorner);

            commandsAdorner.Enabled = true;
        }

        /// <summary>
        /// Hides the bar's child menus while the designer window is inactive and shows them again
        /// when it is activated.
        /// </summary>
        private void OnDesignerHost_Deactivated(object sender, EventArgs e)
        {
            DesignHelper.SetChildMenuVisibility(StatusBar, false);
        }

        private void OnDesignerHost_Activated(object sender, EventArgs e)
        {
            DesignHelper.SetChildMenuVisibility(StatusBar, true);
        }

        private void SelectionService_SelectionChanged(object sender, EventArgs e)
        {
            // Selection glyphs are rebuilt before the status bar is told about the new selection.
            AddSelectedCommands(selectionService);

            if (StatusBar != null)
                DesignHelper.PerformDesignModeSelectionChanged(StatusBar, selectionService);
        }

        /// <summary>
        /// Rebuilds the selection glyphs. A selected command nested in drop-downs is marked on its
        /// outermost drop-down, the one visible in the bar. Example: X sits in drop-down D1, D1 in
        /// drop-down D2, and D2 in group G. The owner of X is D1, so c becomes D1. D1's owner is
        /// D2, so c becomes D2. D2's owner G is not a DropDownCommand, so the loop stops and the
        /// glyph is drawn on D2.
        /// </summary>
        private void AddSelectedCommands(ISelectionService sS)
        {
            commandsAdorner.Glyphs.Clear();

            if (sS != null)
            {
                CommandBase c;

                foreach (Component comp in sS.GetSelectedComponents())
                {
                    if (comp is CommandBase)
                    {
                        c = comp as CommandBase;

                        Component owner = DesignHelper.GetOwner(c);

                        if (owner is DropDownCommand && DesignHelper.GetCommandType(owner) != CommandType.Separator)
                        {
                            c = owner as CommandBase;

                            while (c != null && DesignHelper.GetOwner(c) is DropDownCommand)
                                c = DesignHelper.GetOwner(c) as CommandBase;
                        }

                        if (c != null)
                        {
                            CommandGlyph glyph = new CommandGlyph(behaviorService, this, StatusBar, c);
                            commandsAdorner.Glyphs.Add(glyph);
                        }
                    }
                }
            }

            if (commandsAdorner != null)
            {
                // Invalidates every new glyph so it paints at once.
                foreach (CommandGlyph cg in commandsAdorner.Glyphs)
                {
                    cg.Invalidate();
                }
            }
        }

        /// <summary>
        /// Repaints the selection glyphs after the bar lays itself out, so they follow commands
        /// whose bounds changed.
        /// </summary>
        private void StatusBar_LayoutComplete(object sender, EventArgs e)
        {
            if (commandsAdorner != null)
            {
                foreach (CommandGlyph cg in commandsAdorner.Glyphs)
                {
                    cg.Invalidate();
                }
            }
        }
        
        /// <summary>
        /// Raises changing and changed for the designer's own BackColor property with no old or new
        /// values, as a general notice that the status bar was modified.
        /// </summary>
        private void SetDirty()
        {
            IComponentChangeService ccs = (IComponentChangeService)GetService(typeof(IComponentChangeService));

            if (ccs != null)
            {
                ccs.OnComponentChanging(this, TypeDescriptor.GetProperties(this)["BackColor"]);
                ccs.OnComponentChanged(this, TypeDescriptor.GetProperties(this)["BackColor"], null, null);
            }
        }

        /// <summary>
        /// Raises the same notice for a named property of any component; the descriptor looked up
        /// by name is passed on as it is, even if the name matches no property.
        /// </summary>
        internal void SetDirty(Component component, string propertyName)
        {
            IComponentChangeService ccs = (IComponentChangeService)GetService(typeof(IComponentChangeService));

            if (ccs != null)
            {
                ccs.OnComponentChanging(component, TypeDescriptor.GetProperties(component)[propertyName]);
                ccs.OnComponentChanged(component, TypeDescriptor.GetProperties(component)[propertyName], null, null);
            }
        }

        #endregion

        #region Drag/Drop
        protected override void OnDragOver(DragEventArgs e)
        {
            // Only a drag started by StartDrag and carrying DragCommandData is accepted; any other
            // drag is refused.
            if (isDragging && e.Data.GetDataPresent(typeof(DragCommandData)))
            {
                // e.X and e.Y are screen coordinates, so they are converted to client coordinates
                // before the hit test.
                Point clientPoint = StatusBar.PointToClient(new Point(e.X, e.Y));
                CommandBase dropTarget = DesignHelper.GetCommandAt(StatusBar, clientPoint);

                if (CanDropCommand(dropTarget))
                {
                    // Holding Ctrl alone offers a copy, reported as All; DropCommand checks the
                    // same key state to decide between cloning and moving.
                    if (Control.ModifierKeys == Keys.Control)
                        e.Effect = DragDropEffects.All;
                    else
                        e.Effect = DragDropEffects.Move;

                    SetDropTargets(dropTarget, clientPoint);
                }
                else
                {
                    // Clearing the target and index here means a drop at this point does nothing.
                    e.Effect = DragDropEffects.None;

                    dropTargetCommand = null;
                    dropTargetIndex = -1;

                    RemoveDropTargetGlyphs();
                }
            }
            else
            {
                e.Effect = DragDropEffects.None;
            }

            base.OnDragOver(e);
        }

        protected override void OnDragEnter(DragEventArgs e)
        {
            if (isDragging && e.Data.GetDataPresent(typeof(DragCommandData)))
            {
                if (Control.ModifierKeys == Keys.Control)
                    e.Effect = DragDropEffects.All;
                else
                    e.Effect = DragDropEffects.Move;
            }
            else
            {
                e.Effect = DragDropEffects.None;
            }

            base.OnDragEnter(e);
        }

        protected override void OnDragDrop(DragEventArgs e)
        {
            // The base designer runs first; the command is then placed only if the last drag-over
            // left a valid index.
            base.OnDragDrop(e);

            if (isDragging && e.Data.GetDataPresent(typeof(DragCommandData)))
            {
                if (dropTargetIndex != -1)
                {
                    Component c = null;
                    DropCommand();
                    // Read after DropCommand because a Ctrl drop replaces dragCommand with its
                    // clone, so the new copy is the component that gets selected.
                    c = dragCommand;

                    SetDirty();

                    ArrayList components = new ArrayList();
                    components.Add(c);

                    selectionService.SetSelectedComponents(components, SelectionTypes.Replace);
                }
            }
        }

        /// <summary>
        /// Places dragCommand at dropTargetIndex. A plain drop removes it from its owner first; a
        /// Ctrl drop inserts a clone instead. The inserted command then goes inside the target
        /// command or beside it in the target's owner.
        /// </summary>
        private void DropCommand()
        {
            // special case: moving command up.
            if ((Control.ModifierKeys != Keys.Control) && (dropTargetCommand != null) && DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand))
            {
                // Removing the dragged command shifts later siblings down by one. Example: the
                // owner holds [A,B,C,D] and A at index 0 is dropped at index 3, before D. After A
                // is removed, D is at index 2, so the index drops to 2 and A lands just before D.
                if ((DesignHelper.GetCommandIndex(dragCommand) < dropTargetIndex))
                {
                    dropTargetIndex--;
                }
            }

            if (dropTargetIndex < 0)
                return;

            string str1 = "Move " + dragCommand.Site.Name;

            // A move detaches the original first; a Ctrl drop leaves the original in place and
            // inserts a clone.
            if (Control.ModifierKeys != Keys.Control)
                DesignHelper.RemoveFromOwner(dragCommand);
            else
            {
                string str2 = "Copy and move " + dragCommand.Site.Name;
                dragCommand = (CommandBase)(dragCommand.Clone());
            }

            if (dropTargetCommand != null)
            {
                // A container target takes the command among its own children, unless the dragged
                // command is a ribbon group or the target is a drop-down; in those cases the
                // command goes into the target's owner next to it.
                if (DesignHelper.IsCommandOwner(dropTargetCommand) && DesignHelper.GetCommandType(dragCommand) != CommandType.RibbonGroup && DesignHelper.GetCommandType(dropTargetCommand) != CommandType.DropDownCommand)
                    DesignHelper.InsertCommand(dropTargetCommand, dropTargetIndex, dragCommand);
                else
                    DesignHelper.InsertCommandInOwner(dropTargetCommand, dropTargetIndex, dragCommand);
            }
        }

        /// <summary>
        /// Runs a whole drag of one component. DoDragDrop calls the drag handlers while it runs;
        /// afterwards every drag field and the arrow adorner are reset.
        /// </summary>
        internal void StartDrag(Component component)
        {
            if (selectionService != null)
            {
                // Narrows the selection to the dragged component so that only it appears selected
                // during the drag.
                if (selectionService.SelectionCount > 1)
                {
                    ArrayList components = new ArrayList();
                    components.Add(component);

                    selectionService.SetSelectedComponents(components, SelectionTypes.Replace);
                }

                dropTargetIndex = -1;
                isDragging = true;

                DragCommandData data = null;

                if (component is CommandBase)
                {
                    dragCommand = component as CommandBase;
                    data = new DragCommandData(dragCommand);
                }

                // DoDragDrop returns only when the drop completes or is cancelled, so the cleanup
                // below always runs after any drop.
                StatusBar.DoDragDrop(data, DragDropEffects.All);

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
            }
        }

        /// <summary>
        /// Marks index 0 at the left edge of the bar and draws arrows only when the index was not
        /// already 0. Example: with a client rectangle at X 0, top 0 and bottom 22, the down
        /// arrow's 10 by 10 box is at (4, -5) and the up arrow's box is at (4, 15).
        /// </summary>
        private void SetDropTargets(RibbonTab tab)
        {
            if (dropTargetIndex != 0)
            {
                dropTargetIndex = 0;

                Rectangle clientRect = StatusBar.ClientRectangle;

                Rectangle rect1 = new Rectangle(clientRect.X + 4, clientRect.Top - 5, 10, 10);
                Rectangle rect2 = new Rectangle(clientRect.X + 4, clientRect.Bottom - 7, 10, 10);

                AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
            }
        }

        /// <summary>
        /// Chooses the drop position for the pointer. A ribbon group being dragged is handled
        /// separately. A container other than a drop-down takes the command inside it. Any other
        /// command marks a spot before or after itself within its owner, depending on which half of
        /// it the pointer is over.
        /// </summary>
        private void SetDropTargets(CommandBase dropTarget, Point clientPoint)
        {
            // command cannot be its own drop target
            if (dropTarget == dragCommand)
                dropTarget = null;

            if (DesignHelper.GetCommandType(dragCommand) == CommandType.RibbonGroup)
            {
                SetRibbonGroupDropTargets(dropTarget, clientPoint);
                return;
            }

            if (dropTarget != null)
            {
                if (DesignHelper.IsCommandOwner(dropTarget) && DesignHelper.GetCommandType(dropTarget) != CommandType.DropDownCommand)
                {
                    DropOnCommandContainer(dropTarget, clientPoint);
                    return;
                }
                else
                {
                    dropTargetCommand = dropTarget;
                }

                // The index adjustments below turn a drop on an adjacent sibling into a swap.
                // Example: with [A,B,C], dragging A over either half of B gives index 2, and
                // DropCommand reduces it to 1, giving [B,A,C]. Dragging C over the right half of B
                // keeps index 1, giving [A,C,B].
                int dragIndex = DesignHelper.GetCommandIndex(dragCommand);
                int targetIndex = DesignHelper.GetCommandIndex(dropTargetCommand);

                Rectangle rect = dropTargetCommand.Bounds;

                Component owner = DesignHelper.GetOwner(dropTargetCommand);

                if (owner != null)
                {
                    if (DesignHelper.IsHorizontalLayout(owner))
                    {
                        // Compares the pointer with the midpoint; for a command at X 20 with width
                        // 40 the midpoint is 40, so a pointer at 45 counts as the right half.
                        if (clientPoint.X >= (rect.Right - (rect.Width / 2)))
                        {
                            if (DesignHelper.GetOwner(dragCommand) != DesignHelper.GetOwner(dropTargetCommand) || ((dragIndex - 1) != targetIndex))
                                targetIndex++;
                        }
                        else
                        {
                            if ((DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand)) && ((dragIndex + 1) == targetIndex))
                                targetIndex++;
                        }

                        // The arrows are rebuilt only when the index changes, so repeated
                        // drag-over events at the same position leave the glyphs as they are.
                        if (targetIndex != dropTargetIndex)
                        {
                            dropTargetIndex = targetIndex;

                            // An index after the target puts the arrows on its right edge and any
                            // other index puts them on its left edge; the two arrows sit above and
                            // below the command and point toward each other.
                            if (targetIndex > DesignHelper.GetCommandIndex(dropTargetCommand))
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
                        // The same rules apply in a vertical layout, with the lower half meaning
                        // after the target; the arrows sit at both ends of the bottom or top edge
                        // and point inward.
                        if (clientPoint.Y >= (rect.Bottom - (rect.Height / 2)))
                        {
                            if (DesignHelper.GetOwner(dragCommand) != DesignHelper.GetOwner(dropTargetCommand) || ((dragIndex - 1) != targetIndex))
                                targetIndex++;
                        }
                        else
                        {
                            if ((DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand)) && ((dragIndex + 1) == targetIndex))
                                targetIndex++;

                        }

                        if (targetIndex != dropTargetIndex)
                        {
                            dropTargetIndex = targetIndex;

                            if (targetIndex > DesignHelper.GetCommandIndex(dropTargetCommand))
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
                else
                {
                    // A target with no owner has no position to insert into, so the drop is
                    // cleared.
                    dropTargetIndex = -1;
                    RemoveDropTargetGlyphs();
                }
            }
            else
            {
                dropTargetIndex = -1;
                RemoveDropTargetGlyphs();
            }
        }

        /// <summary>
        /// Finds the enclosing ribbon group and marks a spot before or after it, in the same way as
        /// the horizontal case in SetDropTargets.
        /// </summary>
        private void SetRibbonGroupDropTargets(CommandBase dropTarget, Point clientPoint)
        {
            // get a ribbon group as the drop target even if it is 
            // an indirect drop target.
            while (dropTarget != null && DesignHelper.GetCommandType(dropTarget) != CommandType.RibbonGroup)
            {
                dropTarget = DesignHelper.GetOwner(dropTarget) as CommandBase;
            }
            dropTargetCommand = dropTarget;

            if (dropTargetCommand != null)
            {
                int dragIndex = DesignHelper.GetCommandIndex(dragCommand);
                int targetIndex = DesignHelper.GetCommandIndex(dropTargetCommand);

                Rectangle rect = dropTargetCommand.Bounds;

                // With Ctrl held the original stays in place, so the adjacency adjustments are
                // skipped: the right half always means after the group and the left half before
                // it.
                if (clientPoint.X >= (rect.Right - (rect.Width / 2)))
                {
                    if (Control.ModifierKeys == Keys.Control || DesignHelper.GetOwner(dragCommand) != DesignHelper.GetOwner(dropTargetCommand) || ((dragIndex - 1) != targetIndex))
                        targetIndex++;
                }
                else
                {
                    if (Control.ModifierKeys != Keys.Control && (DesignHelper.GetOwner(dragCommand) == DesignHelper.GetOwner(dropTargetCommand)) && ((dragIndex + 1) == targetIndex))
                        targetIndex++;

                }

                if (targetIndex != dropTargetIndex)
                {
                    dropTargetIndex = targetIndex;

                    if (targetIndex > DesignHelper.GetCommandIndex(dropTargetCommand))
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
        /// Asks the container's items box where the pointer falls among its children and marks that
        /// index; if there is no items box or no drop information, the drop target is cleared.
        /// </summary>
        private void DropOnCommandContainer(CommandBase dropTarget, Point clientPoint)
        {
            object itemsBox = DesignHelper.GetItemsBox(StatusBar, dropTarget);

            if (itemsBox != null)
            {
                object dropInfo = DesignHelper.GetDropInfo(itemsBox, clientPoint, dragCommand);

                if (dropInfo != null)
                {
                    Rectangle dropRect = DesignHelper.GetDropRect(dropInfo);

                    // Resets the index when the container changes, so the arrows are redrawn even
                    // if the new index equals the old one.
                    if (dropTargetCommand != dropTarget)
                        dropTargetIndex = -1;

                    dropTargetCommand = dropTarget;
                    int targetIndex = DesignHelper.GetDropIndex(dropInfo);

                    // A horizontal container gets arrows above and below the gap; a vertical one
                    // gets arrows at its left and right ends.
                    if (DesignHelper.IsHorizontalLayout(dropTargetCommand))
                    {
                        if (dropTargetIndex != targetIndex)
                        {
                            dropTargetIndex = targetIndex;

                            Rectangle rect1 = new Rectangle(dropRect.X + 4, dropRect.Top - 5, 10, 10);
                            Rectangle rect2 = new Rectangle(dropRect.X + 4, dropRect.Bottom - 7, 10, 10);

                            AddArrowGlyph(rect2, ArrowDirection.Up, rect1, ArrowDirection.Down);
                        }
                    }
                    else
                    {
                        if (dropTargetIndex != targetIndex)
                        {
                            dropTargetIndex = targetIndex;

                            Rectangle rect1 = new Rectangle(dropRect.X + -5, dropRect.Top + 4, 10, 10);
                            Rectangle rect2 = new Rectangle(dropRect.Right - 7, dropRect.Top + 4, 10, 10);

                            AddArrowGlyph(rect1, ArrowDirection.Right, rect2, ArrowDirection.Left);
                        }
                    }

                    return;
                }
            }

            dropTargetCommand = null;
            dropTargetIndex = -1;
            RemoveDropTargetGlyphs();
        }

        /// <summary>
        /// Replaces any existing arrows with one pair that marks the insertion point from both
        /// sides, creating the adorner on first use, and invalidates only the new glyph bounds.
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
            {
                RemoveDropTargetGlyphs();
            }

            DropArrowGlyph glyph1 = new DropArrowGlyph(behaviorService, StatusBar, rect1, direction1);
            DropArrowGlyph glyph2 = new DropArrowGlyph(behaviorService, StatusBar, rect2, direction2);

            dropTargetsAdorner.Glyphs.Add(glyph1);
            dropTargetsAdorner.Glyphs.Add(glyph2);

            dropTargetsAdorner.Invalidate(glyph1.Bounds);
            dropTargetsAdorner.Invalidate(glyph2.Bounds);
        }

        private void RemoveDropTargetGlyphs()
        {
            if (dropTargetsAdorner != null)
            {
                // The increment clause leaves i at 0, so each pass removes whatever glyph is
                // currently first and repaints its area, until the collection is empty.
                for (int i = 0; i < dropTargetsAdorner.Glyphs.Count; i--, i++)
                {
                    Glyph glyph = dropTargetsAdorner.Glyphs[i];
                    dropTargetsAdorner.Glyphs.Remove(glyph);

                    dropTargetsAdorner.Invalidate(glyph.Bounds);
                }
            }
        }

        /// <summary>
        /// Decides whether the dragged command may go at the command under the pointer. There must
        /// be a target that is not a separator, and the resulting container must accept the dragged
        /// command's type.
        /// </summary>
        private bool CanDropCommand(CommandBase dropTarget)
        {
            if (dropTarget != null)
            {
                // A ribbon group being dragged accepts any command under the pointer, because
                // SetRibbonGroupDropTargets climbs from it to its group.
                if (DesignHelper.GetCommandType(dragCommand) == CommandType.RibbonGroup)
                    return true;

                object owner;

                switch (DesignHelper.GetCommandType(dropTarget))
                {
                    case CommandType.Separator:
                        return false;

                    // These types are checked as containers themselves; every other target is
                    // checked through its owner.
                    case CommandType.RibbonComboBox:
                    case CommandType.ImageCommand:
                    case CommandType.RibbonGroup:
                        owner = dropTarget;
                        break;

                    default:
                        owner = DesignHelper.GetOwner(dropTarget);
                        break;
                }

                if (DesignHelper.GetCommandType(dropTarget) == CommandType.Separator)
                    return false;

                if (owner != null && DesignHelper.OwnerCanParentCommandType(owner, DesignHelper.GetCommandType(dragCommand)))
                    return true;
            }


            return false;
        }
        #endregion

        #region Internal methods called by glyphs

        /// <summary>
        /// Public wrappers that expose the designer's dirty, selection and lock checks to code
        /// outside this class.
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

        #endregion
    }
}
