/*
 * Mouse behavior for one command glyph, used on either a ribbon or a status bar. The constructor
 * used sets exactly one of ribbonDesigner or statusBarDesigner, and every branch checks which one
 * is present. A mouse down records the drag origin and selects the command under the cursor. A
 * Control-click on mouse up toggles the selection instead. Moving the mouse with the left button
 * beyond the system drag rectangle starts a drag through the designer. Mouse up clears the drag
 * origin, so a drag cannot begin after the button is released.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms.Design.Behavior;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel.Design;
using System.Drawing;

namespace Janus.Windows.Ribbon.Design
{
    internal class CommandBehavior : Behavior
    {
        private CommandBase command;
        private GlyphOwnerWrapper owner;
        private RibbonDesigner ribbonDesigner;
        private StatusBarDesigner statusBarDesigner;
        BehaviorService behaviorService;
        Point dragPoint;
        /// <summary>
        /// Set on mouse down and cleared on mouse up, so the Control-click handling runs only for a
        /// press that began on this behavior.
        /// </summary>
        bool commandMouseDown;

        internal CommandBehavior(CommandBase command, Ribbon owner, RibbonDesigner designer, BehaviorService behaviorService)
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();

            this.command = command;
            this.owner = new GlyphOwnerWrapper(owner);
            this.ribbonDesigner = designer;
            this.behaviorService = behaviorService;
            this.dragPoint = Cursor.Position;
        }

        internal CommandBehavior(CommandBase command, RibbonStatusBar owner, StatusBarDesigner designer, BehaviorService behaviorService)
        {
            this.command = command;
            this.owner = new GlyphOwnerWrapper(owner);
            this.statusBarDesigner = designer;
            this.behaviorService = behaviorService;
            this.dragPoint = Cursor.Position;
        }

        public override bool OnMouseDown(Glyph g, MouseButtons button, Point mouseLoc)
        {
            // The drag origin is reset to the screen position at each press, so drag distance is
            // always measured from the latest press.
            this.dragPoint = Cursor.Position;
            commandMouseDown = true;

            Point p = behaviorService.AdornerWindowPointToScreen(mouseLoc);
            // GetCommandAt takes client coordinates of the owning control, so the screen point is
            // converted first.
            CommandBase newCmd = owner.GetCommandAt(owner.PointToClient(p));
            // ModifierKeys is compared for equality, so Ctrl+Shift does not count as Control here
            // and the press selects normally.
            if (newCmd != null
                && Control.ModifierKeys != Keys.Control
                && newCmd != command)
            {
                if (ribbonDesigner != null)
                {
                    ribbonDesigner.SelectComponent(newCmd);
                }
                else if (statusBarDesigner != null)
                {
                    statusBarDesigner.SelectComponent(newCmd);
                }
            }
            // Always reporting the press as handled keeps the default selection handling from
            // running on top of this one.
            return true;
        }

        public override bool OnMouseUp(Glyph g, MouseButtons button)
        {
            // Clearing the drag origin makes the IsEmpty check in OnMouseMove block any drag until
            // the next press.
            dragPoint = Point.Empty;

            if (commandMouseDown)
            {
                commandMouseDown = false;

                if (ribbonDesigner != null)
                {
                    if (Control.ModifierKeys == Keys.Control && ribbonDesigner.SelectionService != null)
                    {
                        CommandBase newCmd = owner.GetCommandAt(owner.PointToClient(Cursor.Position));
                        if (newCmd != command)
                        {
                            ribbonDesigner.SelectComponent(newCmd);
                        }
                        else
                        {
                            // SelectionTypes.Remove removes only this command and leaves the rest
                            // of the selection as it is.
                            System.Collections.ArrayList objs = new System.Collections.ArrayList();
                            objs.Add(command);
                            ribbonDesigner.SelectionService.SetSelectedComponents(objs,
                                    System.ComponentModel.Design.SelectionTypes.Remove);
                        }
                        return true;
                    }
                }
                else if (statusBarDesigner != null
                    && Control.ModifierKeys == Keys.Control
                    && statusBarDesigner.SelectionService != null)
                {
                    CommandBase newCmd = owner.GetCommandAt(owner.PointToClient(Cursor.Position));
                    if (newCmd != command)
                    {
                        statusBarDesigner.SelectComponent(newCmd);
                    }
                    else
                    {
                        System.Collections.ArrayList objs = new System.Collections.ArrayList();
                        objs.Add(command);
                        statusBarDesigner.SelectionService.SetSelectedComponents(objs,
                                System.ComponentModel.Design.SelectionTypes.Remove);
                    }
                    return true;
                }
            }

            // A plain click, or a release with no matching press, goes to the base behavior.
            return base.OnMouseUp(g, button);
        }

        public override bool OnMouseMove(Glyph g, MouseButtons button, Point mouseLoc)
        {
            // Container-control commands are never dragged. The cheap checks come before
            // DragDetect, which reads the cursor.
            if (button == MouseButtons.Left
                && !this.dragPoint.IsEmpty
                && DesignHelper.GetCommandType(command) != CommandType.ContainerControl
                && DragDetect(this.dragPoint))
            {
                if (ribbonDesigner != null)
                {
                    ribbonDesigner.StartDrag(command);
                }
                if (statusBarDesigner != null)
                {
                    statusBarDesigner.StartDrag(command);
                }
            }
            return base.OnMouseMove(g, button, mouseLoc);
        }

        internal bool DragDetect(Point startPoint)
        {
            Point currentPoint = Cursor.Position;
            int x = currentPoint.X, y = currentPoint.Y;
            Size dragSize = SystemInformation.DragSize;
            // Worked example: with a 4 by 4 DragSize and a press at (100,100), the rectangle is
            // (96,96,8,8). A cursor at (104,100) lies outside it, because Contains excludes the
            // right edge, so a drag starts.
            Rectangle dragBounds = new Rectangle(startPoint.X - dragSize.Width, startPoint.Y - dragSize.Height, dragSize.Width * 2, dragSize.Height * 2);

            if (!dragBounds.Contains(x, y))
            {
                return true;
            }
            return false;
        }
    }
}
