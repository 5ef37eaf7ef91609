/*
 * Searches Windows Forms control trees by name and manages items on the host application's command
 * bars, pairing each menu or toolbar button with a command registered under the same URN. The menu
 * helpers all work inside the command bar named "Connected Menus" and find an item's parent by
 * cutting its URN at the last '/'. Several add methods first remove any item already under the
 * URN, then register the handler and attach a new CommandBarButton. Each remove method revokes the
 * command before it detaches the button. Toolbar helpers either target one bar by name or scan
 * every bar whose name contains "TOOLBAR".
 */
using Act.UI;
using Act.UI.Core;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Gallanex.AI.UI.helpers
{
    internal class HelpersACTAPPFunctions
    {
        /// <summary>
        /// Depth-first, case-insensitive search below currentControl: each child is compared by
        /// Name, and then its own descendants are searched before its next sibling, so the first
        /// match in that order wins. currentControl itself is never compared, and a null root
        /// returns null.
        /// </summary>
        public static Control? FindControl(string controlName, Control currentControl)
        {
            try
            {
                if (currentControl == null) return null;

                foreach (Control ctl in currentControl.Controls)
                {
                    if (string.Equals(ctl.Name, controlName, StringComparison.OrdinalIgnoreCase))
                    {
                        return ctl;
                    }

                    var childResult = FindControl(controlName, ctl);
                    if (childResult != null) return childResult;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return null;
        }

        /// <summary>
        /// Same search as FindControl: a pre-order walk of the descendants of currentControl with
        /// an ordinal case-insensitive Name match, returning null when nothing matches or the root
        /// is null.
        /// </summary>
        public static Control? FindControlByName(string name, Control currentControl)
        {
            try
            {
                if (currentControl == null) return null;

                foreach (Control ctl in currentControl.Controls)
                {
                    if (string.Equals(ctl.Name, name, StringComparison.OrdinalIgnoreCase))
                    {
                        return ctl;
                    }

                    var childResult = FindControlByName(name, ctl);
                    if (childResult != null) return childResult;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return null;
        }

        /// <summary>
        /// Removes a top-level button from the "Connected Menus" bar. If a control with the same
        /// URN can still be found afterwards, it detaches that control from its parent menu as
        /// RemoveMenuItem does. Every exception, including one from the parent lookup, is
        /// swallowed, so callers get no sign of failure.
        /// </summary>
        public static void RemoveMenuTop(string urn, ActApplication actApplication)
        {
            try
            {
                CommandBar menuCommandBar = actApplication.Explorer.CommandBarCollection["Connected Menus"];
                if (menuCommandBar == null) return;

                actApplication.RevokeCommand(urn);

                CommandBarButton menuItem = menuCommandBar.ControlCollection[urn] as CommandBarButton;
                // A failed Remove here is ignored, so the command is still revoked again and the
                // parent lookup below still runs.
                try
                {
                    if (menuItem != null)
                    {
                        menuCommandBar.ControlCollection.Remove(menuItem);
                    }
                }
                catch { }

                actApplication.RevokeCommand(urn);

                CommandBarControl ctl = menuCommandBar.ControlCollection[urn];
                if (ctl == null) return;

                string parentUrn;
                // The parent is derived from the URN minus a leading "GALLANEX:" (nine
                // characters). For example, "GALLANEX:menu/tools/x" becomes "menu/tools/x", whose
                // parent is "menu/tools".
                if (urn.StartsWith("GALLANEX:", StringComparison.OrdinalIgnoreCase))
                {
                    parentUrn = GetParentControlURN(urn.Substring(9));
                }
                else
                {
                    parentUrn = GetParentControlURN(urn);
                }

                var parentCtl = menuCommandBar.ControlCollection[parentUrn];
                if (parentCtl != null)
                {
                    parentCtl.RemoveSubItem(ctl);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Returns everything before the last '/', so "a/b/c" gives "a/b" and "a/b/" gives "a/b".
        /// With no '/' in the URN, LastIndexOf returns -1 and Substring throws; that exception,
        /// like the one from a null URN, surfaces wrapped in an Exception carrying this method's
        /// tag.
        /// </summary>
        public static string GetParentControlURN(string urn)
        {
            try
            {
                return urn.Substring(0, urn.LastIndexOf("/", StringComparison.Ordinal));
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:GetParentControlURN", ex);
            }
        }

        /// <summary>
        /// Revokes the command, then looks up the control by URN and asks its parent menu to drop
        /// it. It returns quietly when the bar, the control or the parent is missing, and it
        /// swallows every exception.
        /// </summary>
        public static void RemoveMenuItem(string urn, ActApplication actApplication)
        {
            try
            {
                CommandBar menuCommandBar = actApplication.Explorer.CommandBarCollection["Connected Menus"];
                if (menuCommandBar == null) return;

                actApplication.RevokeCommand(urn);

                CommandBarControl ctl = menuCommandBar.ControlCollection[urn];
                if (ctl == null) return;

                string parentUrn;
                if (urn.StartsWith("GALLANEX:", StringComparison.OrdinalIgnoreCase))
                {
                    parentUrn = GetParentControlURN(urn.Substring(9));
                }
                else
                {
                    parentUrn = GetParentControlURN(urn);
                }

                var parentCtl = menuCommandBar.ControlCollection[parentUrn];
                if (parentCtl != null)
                {
                    parentCtl.RemoveSubItem(ctl);
                }
            }
            catch { }
        }

        /// <summary>
        /// Adds a submenu button at a given index under the parent derived from the full URN. If
        /// the bar is missing, it returns before anything is registered.
        /// </summary>
        public static void AddSubMenuItem(string urn, string menuText, CommandHandler handler, ActApplication actApplication, int position, bool hasSeparator = false, Icon icon = null)
        {
            CommandBar menuCommandBar = actApplication.Explorer.CommandBarCollection["Connected Menus"];
            if (menuCommandBar == null) return;

            // Removing first makes a repeated call replace the old button with a new one.
            if (MenuItemExists(urn, actApplication))
            {
                RemoveMenuItem(urn, actApplication);
            }

            try
            {
                var parentCtl = menuCommandBar.ControlCollection[GetParentControlURN(urn)];

                CommandBarButton menuItem = new CommandBarButton(menuText, menuText, null, urn, null, null);

                // The command is registered before the parent is checked. When no parent control
                // is found, the command exists but no button is attached, and HasSeparator is only
                // applied when attaching.
                actApplication.RegisterCommand(urn, handler, RegisterType.Global);

                if (icon != null)
                {
                    menuItem.Icon = icon;
                    menuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.IconAndText;
                }
                else
                {
                    menuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text;
                }

                if (parentCtl != null)
                {
                    menuItem.HasSeparator = hasSeparator;
                    parentCtl.AddSubItem(menuItem, position);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:AddSubMenuItem", ex);
            }
        }

        /// <summary>
        /// Returns true when the "Connected Menus" bar holds a control under this URN, and false
        /// when it does not or the bar itself is missing. Other failures are rethrown wrapped.
        /// </summary>
        public static bool MenuItemExists(string urn, ActApplication actApplication)
        {
            try
            {
                CommandBar menuCommandBar = actApplication.Explorer.CommandBarCollection["Connected Menus"];
                if (menuCommandBar == null) return false;

                return menuCommandBar.ControlCollection[urn] != null;
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:MenuItemExists", ex);
            }
        }

        /// <summary>
        /// Appends a button to the top level of "Connected Menus" without removing an existing one.
        /// A null handler skips registration, so the button is added with no command behind it.
        /// </summary>
        public static void AddMenuTop(string urn, string menuText, CommandHandler handler, ActApplication actApplication, Icon icon)
        {
            try
            {
                CommandBar menuCommandBar = actApplication.Explorer.CommandBarCollection["Connected Menus"];
                if (menuCommandBar == null) return;

                CommandBarButton cmdButton = new CommandBarButton(menuText, menuText, null, urn, null, null);
                if (handler != null) actApplication.RegisterCommand(urn, handler, RegisterType.Global);

                if (icon != null)
                {
                    cmdButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.IconAndText;
                    cmdButton.Icon = icon;
                }
                else
                {
                    cmdButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text;
                }

                menuCommandBar.ControlCollection.Add(cmdButton);
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:AddMenuTop", ex);
            }
        }

        /// <summary>
        /// Works like AddSubMenuItem, except that position 0 calls the AddSubItem overload that
        /// takes no index, and any other value inserts at that index.
        /// </summary>
        public static void AddMenuItem(string urn, string menuText, CommandHandler handler, ActApplication actApplication, int position = 0, bool hasSeparator = false, Icon icon = null)
        {
            CommandBar menuCommandBar = actApplication.Explorer.CommandBarCollection["Connected Menus"];
            if (menuCommandBar == null) return;

            if (MenuItemExists(urn, actApplication))
            {
                RemoveMenuItem(urn, actApplication);
            }

            try
            {
                var parentCtl = menuCommandBar.ControlCollection[GetParentControlURN(urn)];

                CommandBarButton menuItem = new CommandBarButton(menuText, menuText, null, urn, null, null);
                actApplication.RegisterCommand(urn, handler, RegisterType.Global);

                if (icon != null)
                {
                    menuItem.Icon = icon;
                    menuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.IconAndText;
                }
                else
                {
                    menuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text;
                }

                if (parentCtl != null)
                {
                    menuItem.HasSeparator = hasSeparator;
                    if (position == 0)
                    {
                        parentCtl.AddSubItem(menuItem);
                    }
                    else
                    {
                        parentCtl.AddSubItem(menuItem, position);
                    }
                }
            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// Text-only variant that returns before registering anything when the parent menu is
        /// missing. It inserts at index 0 into an empty submenu and at index 1 otherwise.
        /// </summary>
        public static void AddMenuItem(string urn, string menuText, CommandHandler handler, ActApplication actApplication)
        {
            try
            {
                CommandBar menuCommandBar = actApplication.Explorer.CommandBarCollection["Connected Menus"];
                if (menuCommandBar == null) return;

                if (MenuItemExists(urn, actApplication))
                {
                    RemoveMenuItem(urn, actApplication);
                }

                var parentCtl = menuCommandBar.ControlCollection[GetParentControlURN(urn)];
                if (parentCtl == null) return;

                CommandBarButton menuItem = new CommandBarButton(menuText, menuText, null, urn, null, null);
                menuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text;
                actApplication.RegisterCommand(urn, handler, RegisterType.Global);

                if (parentCtl.SubItems.Length == 0)
                {
                    parentCtl.AddSubItem(menuItem, 0);
                }
                else
                {
                    parentCtl.AddSubItem(menuItem, 1);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:AddMenuItem", ex);
            }
        }

        /// <summary>
        /// Replaces an icon-only button on the single toolbar named toolbarName. Any button with
        /// this URN is first removed from every toolbar and its command revoked, then the command
        /// is registered again. Only bars whose name contains "TOOLBAR" are searched, so a
        /// toolbarName without that text never matches, and the command ends up registered with no
        /// button.
        /// </summary>
        public static void AddToolBarItem(string toolbarName, string urn, string menuText, CommandHandler handler, Image imageLarge, Image imageSmall, int position, bool hasSeparator, ActApplication actApplication)
        {
            try
            {
                string toolbarDescription = menuText;
                CommandBarButton menuItem = new CommandBarButton(toolbarDescription, toolbarDescription, null, urn, imageLarge, imageSmall);
                menuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.Icon;

                RemoveToolBarItem(urn, actApplication);

                actApplication.RegisterCommand(urn, handler, RegisterType.Global);

                foreach (CommandBar cb in actApplication.Explorer.CommandBarCollection)
                {
                    if (cb.Name.IndexOf("TOOLBAR", StringComparison.OrdinalIgnoreCase) == -1)
                    {
                        continue;
                    }

                    if (string.Equals(cb.Name, toolbarName, StringComparison.OrdinalIgnoreCase))
                    {
                        cb.ControlCollection.Add(menuItem);
                        // Hiding and re-showing the button, then processing queued window messages
                        // with DoEvents, lets the bar handle the change before the method returns.
                        menuItem.IsVisible = false;
                        menuItem.IsVisible = true;
                        Application.DoEvents();
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:AddToolBarItem", ex);
            }
        }

        /// <summary>
        /// Chains to the full overload with displayStyle 1 and, through the next overload, position
        /// -1.
        /// </summary>
        public static void AddToolBarItem(string toolBarName, string urn, string menuText, string toolTipText, Image bitmap16, Image bitmap32, ActApplication hostApplication, bool removeFirstIfExists = false)
        {
            AddToolBarItem(toolBarName, urn, menuText, toolTipText, bitmap16, bitmap32, hostApplication, removeFirstIfExists, 1);
        }

        /// <summary>
        /// Position -1 makes the full overload append the button at the end.
        /// </summary>
        public static void AddToolBarItem(string toolBarName, string urn, string menuText, string toolTipText, Image bitmap16, Image bitmap32, ActApplication hostApplication, bool removeFirstIfExists, int displayStyle)
        {
            AddToolBarItem(toolBarName, urn, menuText, toolTipText, bitmap16, bitmap32, hostApplication, removeFirstIfExists, displayStyle, -1);
        }

        /// <summary>
        /// Adds a button to the named toolbar and never calls RegisterCommand for the URN. A null
        /// host or an unknown bar returns silently, and displayStyle is cast to ItemDisplayStyle
        /// without any check.
        /// </summary>
        public static void AddToolBarItem(string toolBarName, string urn, string menuText, string toolTipText, Image bitmap16, Image bitmap32, ActApplication hostApplication, bool removeFirstIfExists, int displayStyle, int position)
        {
            if (hostApplication == null) return;

            CommandBar cb = hostApplication.Explorer.CommandBarCollection[toolBarName];
            if (cb == null) return;

            try
            {
                // With removeFirstIfExists, the old button is detached and its command revoked.
                // Otherwise an existing button under the URN is kept, and the method returns at
                // the check below.
                if (removeFirstIfExists && cb.ControlCollection.Contains(urn))
                {
                    var item = cb.ControlCollection[urn];
                    hostApplication.RevokeCommand(urn);
                    if (item != null)
                    {
                        cb.ControlCollection.Remove(item);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:AddToolBarItem", ex);
            }

            try
            {
                if (cb.ControlCollection.Contains(urn))
                {
                    return;
                }

                CommandBarButton cbb = new CommandBarButton(menuText, toolTipText, null, urn, bitmap16, bitmap32);
                cbb.DisplayStyle = (CommandBarControl.ItemDisplayStyle)displayStyle;

                if (position < 0)
                {
                    cb.ControlCollection.Add(cbb);
                }
                else
                {
                    // The controls are copied to a list first because MoveToolBarItem removes and
                    // re-adds them, which changes the live collection during the walk.
                    var listControls = new List<CommandBarControl>();
                    foreach (CommandBarControl control in cb.ControlCollection)
                    {
                        listControls.Add(control);
                    }

                    bool posAssigned = false;
                    int i = 0;
                    // Each existing control is moved to the end in its original order, which
                    // rebuilds that order. The new button X is appended just before the control at
                    // zero-based index position-1 is moved. With controls A,B,C, position 2 gives
                    // A,X,B,C and position 1 gives X,A,B,C. Position 0 or above the control count
                    // leaves X unplaced until the append below, giving A,B,C,X.
                    foreach (CommandBarControl control in listControls)
                    {
                        if (!posAssigned && i == position - 1)
                        {
                            cb.ControlCollection.Add(cbb);
                            posAssigned = true;
                        }

                        MoveToolBarItem(cb, control);
                        i++;
                    }

                    if (!posAssigned)
                    {
                        cb.ControlCollection.Add(cbb);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:AddToolBarItem", ex);
            }
        }

        /// <summary>
        /// Revokes the command first, then removes the URN's control from every bar whose name
        /// contains "TOOLBAR", not only the first bar that holds it.
        /// </summary>
        public static void RemoveToolBarItem(string urn, ActApplication actApplication)
        {
            try
            {
                actApplication.RevokeCommand(urn);

                foreach (CommandBar cb in actApplication.Explorer.CommandBarCollection)
                {
                    if (cb.Name.IndexOf("TOOLBAR", StringComparison.OrdinalIgnoreCase) == -1)
                    {
                        continue;
                    }

                    var ctl = cb.ControlCollection[urn];
                    if (ctl != null)
                    {
                        cb.ControlCollection.Remove(ctl);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:RemoveToolBarItem", ex);
            }
        }

        /// <summary>
        /// Removing and re-adding moves the control to the end of the bar's collection. A null bar
        /// or control is ignored.
        /// </summary>
        public static void MoveToolBarItem(CommandBar? commandBar, CommandBarControl? toolBarItem)
        {
            try
            {
                if (commandBar == null || toolBarItem == null)
                {
                    return;
                }

                commandBar.ControlCollection.Remove(toolBarItem);
                commandBar.ControlCollection.Add(toolBarItem);
            }
            catch (Exception ex)
            {
                throw new Exception("ACTAPPFunctions:MoveToolBarItem", ex);
            }
        }
    }
}
