// Stands in for the design-time helper of the Janus Ribbon: hit tests, command and tab bounds, owners and
// indexes of commands, drop targets, the backstage and the child menus, read from the ribbon's (or status
// bar's, or context menu's) own layout and collections.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common.Design;

namespace Janus.Windows.Ribbon.Design
{
    public static class DesignHelper
    {
        // Codes of HitTest (and of BackstageHitTest: 1 backstage page, 2 bar, 3 command in the bar).
        private const int HitNone = 0, HitTab = 1, HitBackground = 2, HitCommand = 3, HitBackstageMenu = 4, HitControlBox = 7;

        #region Owners, collections and layout (used by the stand-in's own types)

        internal static void SetOwner(Component item, Component owner)
        {
            if (item is CommandBase)
                ((CommandBase)item).owner = owner;
            else if (item is RibbonTab)
                ((RibbonTab)item).owner = owner;
            else if (item is GalleryItem)
                ((GalleryItem)item).owner = owner;
        }

        /// <summary>Makes owner the item's owner, sites the item in the owner's design container (where
        /// the owner has one and the item none) and lays the owner control out again.</summary>
        internal static void Adopt(Component owner, Component item)
        {
            SetOwner(item, owner);
            if (owner.Site != null && owner.Site.Container != null && item.Site == null)
                owner.Site.Container.Add(item);
            Relayout(owner);
        }

        internal static Component OwnerOf(Component item)
        {
            if (item is CommandBase)
                return ((CommandBase)item).owner;
            if (item is RibbonTab)
                return ((RibbonTab)item).owner;
            if (item is GalleryItem)
                return ((GalleryItem)item).owner;
            return null;
        }

        /// <summary>The ribbon, status bar or context menu at the top of the item's owners.</summary>
        internal static Component RootOf(Component item)
        {
            Component owner;
            while (item != null && (owner = OwnerOf(item)) != null)
                item = owner;
            return item;
        }

        internal static void Relayout(Component item)
        {
            Control root = RootOf(item) as Control;
            if (root != null)
            {
                root.PerformLayout();
                root.Invalidate();
            }
        }

        internal static void Arrange(Component item)
        {
            Component root = RootOf(item);
            if (root is Ribbon)
                ((Ribbon)root).ArrangeItems();
            else if (root is RibbonStatusBar)
                ((RibbonStatusBar)root).ArrangeItems();
        }

        internal static void ClearBounds(IEnumerable<CommandBase> commands)
        {
            foreach (CommandBase command in commands)
            {
                command.bounds = Rectangle.Empty;
                if (command.ChildCommands != null)
                    ClearBounds(command.ChildCommands);
            }
        }

        /// <summary>The innermost laid-out command at the point.</summary>
        internal static CommandBase FindCommand(IEnumerable<CommandBase> commands, Point point)
        {
            foreach (CommandBase command in commands)
            {
                if (!command.Visible || !command.bounds.Contains(point))
                    continue;
                if (command.ChildCommands != null)
                {
                    CommandBase inner = FindCommand(command.ChildCommands, point);
                    if (inner != null)
                        return inner;
                }
                return command;
            }
            return null;
        }

        /// <summary>The collection that holds the item in its owner; null while it has none.</summary>
        private static IList CollectionOf(Component item)
        {
            Component owner = OwnerOf(item);
            if (item is RibbonTab && owner is Ribbon)
                return ((Ribbon)owner).Tabs;
            if (owner is RibbonTab && item is RibbonGroup)
                return ((RibbonTab)owner).Groups;
            if (owner is CommandBase)
                return ((CommandBase)owner).ChildCommands;
            if (owner is BackstageMenu)
                return ((BackstageMenu)owner).Commands;
            if (owner is RibbonStatusBar)
                return ((RibbonStatusBar)owner).Commands;
            if (owner is RibbonContextMenu)
                return ((RibbonContextMenu)owner).Commands;
            return null;
        }

        #endregion

        #region Designers, dialogs and events

        public static void SetDesigner(Ribbon ribbon, object designer)
        {
            ribbon.designer = designer;
        }

        public static void SetDesigner(RibbonStatusBar statusBar, object designer)
        {
            statusBar.designer = designer;
        }

        public static void SetDesigner(RibbonContextMenu contextMenu, object designer)
        {
            contextMenu.designer = designer;
        }

        public static DialogResult ShowRibbonDesigner(Ribbon ribbon)
        {
            return PropertiesDialog.Show("Ribbon Designer", ribbon);
        }

        public static DialogResult ShowRibbonDesigner(RibbonStatusBar statusBar)
        {
            return PropertiesDialog.Show("StatusBar Designer", statusBar);
        }

        public static void ShowAboutBox(Control control)
        {
            PropertiesDialog.ShowAbout(control);
        }

        public static void AddLayoutCompleteHandler(Ribbon ribbon, EventHandler handler)
        {
            ribbon.LayoutComplete += handler;
        }

        public static void AddLayoutCompleteHandler(RibbonStatusBar statusBar, EventHandler handler)
        {
            statusBar.LayoutComplete += handler;
        }

        public static void RemoveLayoutCompleteHandler(Ribbon ribbon, EventHandler handler)
        {
            ribbon.LayoutComplete -= handler;
        }

        public static void RemoveLayoutCompleteHandler(RibbonStatusBar statusBar, EventHandler handler)
        {
            statusBar.LayoutComplete -= handler;
        }

        /// <summary>Once the form has loaded, the ribbon lays out what it was given.</summary>
        public static void PerformDesignHostComplete(Ribbon ribbon)
        {
            ribbon.PerformLayout();
            ribbon.Invalidate();
        }

        /// <summary>Once the form has loaded, its adorned frame is painted again.</summary>
        public static void PerformFormSubclassVisibleChanged(OfficeFormAdorner adorner)
        {
            if (adorner.Form != null)
                adorner.Form.Invalidate(true);
        }

        /// <summary>A selected tab, or the tab of a selected command, is shown; the backstage stays open
        /// only while its menu or one of its commands is selected.</summary>
        public static void PerformDesignModeSelectionChanged(Ribbon ribbon, ISelectionService selectionService)
        {
            Component selected = selectionService.PrimarySelection as Component;
            Component item = selected;
            while (item != null && !(item is RibbonTab))
                item = OwnerOf(item);
            RibbonTab tab = item as RibbonTab;
            if (tab != null && !(tab is BackstageMenu) && ribbon.Tabs.Contains(tab) && ribbon.SelectedTab != tab)
                ribbon.SelectedTab = tab;
            if (ribbon.backstageOpen && (ribbon.BackstageMenu == null || tab != ribbon.BackstageMenu))
                ribbon.CloseBackstage();
            ribbon.Invalidate();
        }

        public static void PerformDesignModeSelectionChanged(RibbonStatusBar statusBar, ISelectionService selectionService)
        {
            statusBar.Invalidate();
        }

        public static void SetDesignerMouse(Ribbon ribbon, bool value)
        {
            ribbon.designerMouse = value;
            if (!value)
                ribbon.designerItemPressed = false;
        }

        public static void SetDesignerMouse(RibbonStatusBar statusBar, bool value)
        {
            statusBar.designerMouse = value;
            if (!value)
                statusBar.designerItemPressed = false;
        }

        /// <summary>Whether a command was pressed (and not yet released) while the designer had the mouse.</summary>
        public static bool GetDesignerItemPressed(Ribbon ribbon)
        {
            return ribbon.designerItemPressed;
        }

        public static bool GetDesignerItemPressed(RibbonStatusBar statusBar)
        {
            return statusBar.designerItemPressed;
        }

        /// <summary>Marks a selected command: a light fill and a frame.</summary>
        public static void DrawGlyphHot(Control owner, Graphics graphics, Rectangle bounds)
        {
            using (Brush fill = new SolidBrush(Color.FromArgb(60, 255, 200, 60)))
                graphics.FillRectangle(fill, bounds);
            using (Pen frame = new Pen(Color.FromArgb(230, 160, 20)))
                graphics.DrawRectangle(frame, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
        }

        #endregion

        #region Hit tests and bounds

        public static int HitTest(Ribbon ribbon, Point point)
        {
            if (!ribbon.ClientRectangle.Contains(point))
                return HitNone;
            ribbon.ArrangeItems();
            if (ribbon.controlBoxBounds.Contains(point))
                return HitControlBox;
            if (point.Y < ribbon.TabStripHeight)
            {
                RibbonTab tab = ribbon.GetTabAt(point);
                if (tab is BackstageMenu)
                    return HitBackstageMenu;
                return tab != null ? HitTab : HitBackground;
            }
            return ribbon.GetCommandAt(point) != null ? HitCommand : HitBackground;
        }

        public static int HitTest(RibbonStatusBar statusBar, Point point)
        {
            if (!statusBar.ClientRectangle.Contains(point))
                return HitNone;
            return GetCommandAt(statusBar, point) != null ? HitCommand : HitBackground;
        }

        public static CommandBase GetCommandAt(object owner, Point point)
        {
            if (owner is Ribbon)
                return ((Ribbon)owner).GetCommandAt(point);
            RibbonStatusBar statusBar = owner as RibbonStatusBar;
            if (statusBar != null)
            {
                statusBar.ArrangeItems();
                return FindCommand(statusBar.Commands, point);
            }
            return null;
        }

        /// <summary>The command's bounds in the owner's client coordinates; empty for a command of another owner.</summary>
        public static Rectangle GetCommandBounds(object owner, CommandBase command)
        {
            return RootOf(command) == owner ? command.Bounds : Rectangle.Empty;
        }

        public static Rectangle GetTabBounds(Ribbon ribbon, RibbonTab tab)
        {
            return RootOf(tab) == ribbon ? tab.Bounds : Rectangle.Empty;
        }

        /// <summary>The body of the ribbon under the tab strip, where the groups are; empty while minimized.</summary>
        public static Rectangle GetRibbonBounds(Ribbon ribbon)
        {
            ribbon.ArrangeItems();
            return ribbon.groupsBounds;
        }

        public static int GetVisibleGroupsCount(Ribbon ribbon)
        {
            int count = 0;
            if (ribbon.SelectedTab != null)
            {
                foreach (RibbonGroup group in ribbon.SelectedTab.Groups)
                {
                    if (group.Visible)
                        count++;
                }
            }
            return count;
        }

        public static ISupportsDesignerMouse GetRibbonGroup(Ribbon ribbon, Point point)
        {
            ribbon.ArrangeItems();
            if (ribbon.SelectedTab == null || ribbon.backstageOpen)
                return null;
            foreach (RibbonGroup group in ribbon.SelectedTab.Groups)
            {
                if (group.Visible && group.bounds.Contains(point))
                    return group;
            }
            return null;
        }

        /// <summary>The status bar is the one panel: it answers for every point of its client area.</summary>
        public static ISupportsDesignerMouse GetPanelHandler(RibbonStatusBar statusBar, Point point)
        {
            return statusBar.ClientRectangle.Contains(point) ? statusBar : null;
        }

        #endregion

        #region Commands: types, owners, moves

        public static CommandType GetCommandType(object command)
        {
            if (command is RibbonGroup) return CommandType.RibbonGroup;
            if (command is ButtonGroup) return CommandType.ButtonGroup;
            if (command is CommandBox) return CommandType.CommandBox;
            if (command is DropDownCommand) return CommandType.DropDownCommand;
            if (command is Gallery) return CommandType.Gallery;
            if (command is SeparatorCommand) return CommandType.Separator;
            if (command is CheckBoxCommand) return CommandType.CheckBox;
            if (command is ComboBoxCommand) return CommandType.ComboBox;
            if (command is TextBoxCommand) return CommandType.TextBox;
            if (command is ContainerControlCommand) return CommandType.ContainerControl;
            if (command is BackstageTab) return CommandType.BackstageTab;
            return CommandType.Button;
        }

        /// <summary>The group, container command, tab, backstage menu, status bar or context menu that holds the command.</summary>
        public static Component GetOwner(CommandBase command)
        {
            return command.owner;
        }

        public static int GetCommandIndex(CommandBase command)
        {
            IList list = CollectionOf(command);
            return list == null ? -1 : list.IndexOf(command);
        }

        public static bool IsCommandOwner(CommandBase command)
        {
            return command.ChildCommands != null;
        }

        /// <summary>Groups, button groups, boxes, galleries and the status bar lay their items side by
        /// side; drop-down menus, the backstage bar and context menus one under another.</summary>
        public static bool IsHorizontalLayout(object owner)
        {
            return owner is RibbonGroup || owner is ButtonGroup || owner is CommandBox || owner is Gallery
                || owner is RibbonStatusBar || owner is RibbonTab && !(owner is BackstageMenu);
        }

        /// <summary>Which kinds of command an owner takes: a tab takes groups; a group or box any command
        /// but a group or backstage tab; a button group the kinds its designer adds; a drop-down menu
        /// buttons, check boxes, drop-downs and separators; the backstage menu buttons, backstage tabs and
        /// separators; the status bar and a context menu any command but a group or backstage tab.</summary>
        public static bool OwnerCanParentCommandType(object owner, CommandType type)
        {
            if (owner is BackstageMenu)
                return type == CommandType.Button || type == CommandType.BackstageTab || type == CommandType.Separator;
            if (owner is RibbonTab)
                return type == CommandType.RibbonGroup;
            if (owner is ButtonGroup)
                return type == CommandType.Button || type == CommandType.CheckBox || type == CommandType.ComboBox
                    || type == CommandType.ContainerControl || type == CommandType.DropDownCommand || type == CommandType.Gallery;
            if (owner is DropDownCommand)
                return type == CommandType.Button || type == CommandType.CheckBox || type == CommandType.DropDownCommand
                    || type == CommandType.Separator;
            if (owner is RibbonGroup || owner is CommandBox || owner is RibbonStatusBar || owner is RibbonContextMenu)
                return type != CommandType.RibbonGroup && type != CommandType.BackstageTab;
            return false;
        }

        public static void RemoveFromOwner(CommandBase command)
        {
            IList list = CollectionOf(command);
            if (list != null)
                list.Remove(command);
        }

        public static void RemoveFromOwner(RibbonTab tab)
        {
            IList list = CollectionOf(tab);
            if (list != null)
                list.Remove(tab);
        }

        /// <summary>Puts the command into the container command's own commands, at index (or last).</summary>
        public static void InsertCommand(CommandBase container, int index, CommandBase command)
        {
            IList list = container.ChildCommands;
            list.Insert(Math.Min(index, list.Count), command);
        }

        /// <summary>Puts the command beside the target, into the target's owner, at index (or last).</summary>
        public static void InsertCommandInOwner(CommandBase target, int index, CommandBase command)
        {
            IList list = CollectionOf(target);
            if (list != null)
                list.Insert(Math.Min(index, list.Count), command);
        }

        #endregion

        #region Dropping into a container command

        /// <summary>The container command, where it is laid out in this owner and holds commands; else null.</summary>
        public static object GetItemsBox(Control owner, CommandBase container)
        {
            if (IsCommandOwner(container) && RootOf(container) == owner && !container.Bounds.IsEmpty)
                return container;
            return null;
        }

        /// <summary>Where the dragged command would go in the items box: before the first shown command whose
        /// middle lies past the point, else last. Null where the box is the dragged command or inside it.</summary>
        public static object GetDropInfo(object itemsBox, Point point, CommandBase dragCommand)
        {
            CommandBase container = itemsBox as CommandBase;
            if (container == null)
                return null;
            for (Component item = container; item != null; item = OwnerOf(item))
            {
                if (item == dragCommand)
                    return null;
            }
            bool horizontal = IsHorizontalLayout(container);
            RibbonItemCollection<CommandBase> commands = container.ChildCommands;
            Rectangle last = Rectangle.Empty;
            foreach (CommandBase command in commands)
            {
                Rectangle r = command.Bounds;
                if (r.IsEmpty)
                    continue;
                if (horizontal ? point.X < r.X + r.Width / 2 : point.Y < r.Y + r.Height / 2)
                    return new DropInfo(commands.IndexOf(command), horizontal ? new Rectangle(r.X - 1, r.Y, 2, r.Height) : new Rectangle(r.X, r.Y - 1, r.Width, 2));
                last = r;
            }
            Rectangle box = container.Bounds;
            Rectangle slot;
            if (last.IsEmpty)
                slot = horizontal ? new Rectangle(box.X + 2, box.Y + 2, 2, Math.Max(0, box.Height - 4)) : new Rectangle(box.X + 2, box.Y + 2, Math.Max(0, box.Width - 4), 2);
            else
                slot = horizontal ? new Rectangle(last.Right, last.Y, 2, last.Height) : new Rectangle(last.X, last.Bottom, last.Width, 2);
            return new DropInfo(commands.Count, slot);
        }

        public static Rectangle GetDropRect(object dropInfo)
        {
            return ((DropInfo)dropInfo).Rect;
        }

        public static int GetDropIndex(object dropInfo)
        {
            return ((DropInfo)dropInfo).Index;
        }

        #endregion

        #region Backstage

        public static void ShowBackStageMenu(Ribbon ribbon)
        {
            ribbon.OpenBackstage();
        }

        /// <summary>The backstage bar down the left of the open backstage; empty while it is closed and for a status bar.</summary>
        public static Rectangle GetBackstageBarBounds(object owner)
        {
            Ribbon ribbon = owner as Ribbon;
            if (ribbon == null)
                return Rectangle.Empty;
            ribbon.ArrangeItems();
            return ribbon.backstageBarBounds;
        }

        /// <summary>0 off the open backstage, 1 on its page, 2 on its bar, 3 on a command of the bar.</summary>
        public static int BackstageHitTest(Ribbon ribbon, Point screenPoint)
        {
            if (!ribbon.backstageOpen)
                return 0;
            Point point = ribbon.PointToClient(screenPoint);
            ribbon.ArrangeItems();
            if (ribbon.backstageBarBounds.Contains(point))
                return ribbon.GetCommandAt(point) != null ? 3 : 2;
            if (point.Y >= ribbon.TabStripHeight && ribbon.ClientRectangle.Contains(point))
                return 1;
            return 0;
        }

        /// <summary>A left click on a command of the bar selects it in the designer (a backstage tab also
        /// shows its page); handled where it hit one.</summary>
        public static bool ProcessBackstageMouseDown(Ribbon ribbon, MouseButtons button, int x, int y)
        {
            if (BackstageHitTest(ribbon, new Point(x, y)) != 3)
                return false;
            CommandBase command = ribbon.GetCommandAt(ribbon.PointToClient(new Point(x, y)));
            if (button == MouseButtons.Left && command is BackstageTab)
            {
                ribbon.BackstageMenu.SelectedTab = (BackstageTab)command;
                ribbon.Invalidate();
            }
            if (ribbon.designer != null)
                ribbon.designer.GetType().GetMethod("RibbonDesigner_SelectComponent").Invoke(ribbon.designer, new object[] { command });
            return true;
        }

        public static bool ProcessBackstageMouseUp(Ribbon ribbon, MouseButtons button, int x, int y)
        {
            return BackstageHitTest(ribbon, new Point(x, y)) > 1;
        }

        public static bool ProcessBackstageMouseMove(Ribbon ribbon, MouseButtons button, int x, int y)
        {
            return BackstageHitTest(ribbon, new Point(x, y)) > 1;
        }

        #endregion

        #region Menus

        /// <summary>Opens the file menu under its button: one item per command of the backstage menu.</summary>
        public static void ShowFileMenu(Ribbon ribbon)
        {
            ContextMenuStrip menu = new ContextMenuStrip();
            if (ribbon.BackstageMenu != null)
            {
                foreach (CommandBase command in ribbon.BackstageMenu.Commands)
                    menu.Items.Add(command.Text);
            }
            ribbon.ArrangeItems();
            ribbon.childMenu.Open(menu, ribbon, new Point(ribbon.controlBoxBounds.X, ribbon.controlBoxBounds.Bottom));
        }

        /// <summary>Hides the ribbon's open menu, or opens it again where it was; the status bar opens none.</summary>
        public static void SetChildMenuVisibility(Control owner, bool visible)
        {
            Ribbon ribbon = owner as Ribbon;
            if (ribbon == null)
                return;
            if (visible)
                ribbon.childMenu.Reshow();
            else
                ribbon.childMenu.Hide();
        }

        public static void HideChildMenu(RibbonContextMenu contextMenu)
        {
            contextMenu.childMenu.Hide();
        }

        public static void ShowChildMenu(RibbonContextMenu contextMenu)
        {
            contextMenu.childMenu.Reshow();
        }

        /// <summary>Whether the selected component is a command of this context menu (at any depth).</summary>
        public static bool ProcessChildMenuComponentSelected(RibbonContextMenu contextMenu, ISelectionService selectionService)
        {
            Component item = selectionService.PrimarySelection as CommandBase;
            if (item == null)
                return false;
            return RootOf(item) == contextMenu;
        }

        /// <summary>The height of one menu line: the menu font and a margin.</summary>
        public static int GetSmallItemHeight(RibbonContextMenu contextMenu)
        {
            return Math.Max(22, SystemFonts.MenuFont.Height + 8);
        }

        #endregion
    }
}
