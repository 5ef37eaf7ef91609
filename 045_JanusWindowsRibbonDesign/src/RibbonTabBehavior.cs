/*
 * Handles mouse input for a ribbon tab's design-time glyph. A left press records the cursor's
 * screen position and, on a BackstageMenu tab, asks the designer to show the backstage menu. While
 * the left button is held and the cursor leaves the system drag rectangle around that position,
 * the behavior asks the designer to start dragging the tab.
 */
using System;
using System.Windows.Forms.Design.Behavior;
using Janus.Windows.Ribbon;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Ribbon.Design
{
    internal class RibbonTabBehavior : Behavior
    {
        Janus.Windows.Ribbon.RibbonTab tab;
        RibbonDesigner designer;
        private Point dragPoint;

        internal RibbonTabBehavior(Janus.Windows.Ribbon.RibbonTab tab, RibbonDesigner designer)
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
            this.tab = tab;
            this.designer = designer;
            // The drag origin starts at the screen cursor position when the glyph is created,
            // and is reset to the cursor position at each left mouse-down.
            dragPoint = Cursor.Position;
        }

        public override bool OnMouseDown(Glyph g, MouseButtons button, Point mouseLoc)
        {
            if (button == MouseButtons.Left)
                dragPoint = Cursor.Position;
            if(button == MouseButtons.Left && tab is BackstageMenu)
            {
                designer.ShowBackstageMenu();
            }
            return base.OnMouseDown(g, button, mouseLoc);
        }

        public override bool OnMouseUp(Glyph g, MouseButtons button)
        {
            return base.OnMouseUp(g, button);
        }

        public override bool OnMouseMove(Glyph g, MouseButtons button, Point mouseLoc)
        {
            // A drag origin of (0,0) equals Point.Empty and counts as no origin. Both points come
            // from Cursor.Position in screen coordinates, not from the adorner-relative mouseLoc.
            if (button == MouseButtons.Left && !dragPoint.IsEmpty && DragDetect(dragPoint))
            {
                designer.StartDrag(tab);
            }
            return base.OnMouseMove(g, button, mouseLoc);
        }

        internal bool DragDetect(Point startPoint)
        {
            Point pt = Cursor.Position;
            int x = pt.X;
            int y = pt.Y;

            Size size = SystemInformation.DragSize;
            // The rectangle is twice the system drag size and centred on the start point. With a
            // 4x4 drag size and start (100,50), it spans x 96–103 and y 46–53, so a cursor at
            // (104,50) counts as a drag.
            Rectangle r = new Rectangle(startPoint.X - size.Width, startPoint.Y - size.Height, size.Width * 2, size.Height * 2);

            if (!r.Contains(x, y))
                return true;
            else
                return false;
        }
    }
}
