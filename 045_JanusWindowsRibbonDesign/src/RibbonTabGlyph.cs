/*
 * Draws a dotted outline over one ribbon tab in the designer's adorner layer and, when enabled,
 * claims mouse hits over it so that its RibbonTabBehavior receives them. The tab rectangle is
 * cached in ribbon coordinates from DesignHelper.GetTabBounds and translated to adorner-window
 * coordinates on each Bounds read. Invalidate refreshes the cache and must be called after the tab
 * layout changes; otherwise the outline and hit area stay at the old place.
 */
using System;
using System.Drawing;
using System.Windows.Forms.Design.Behavior;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing.Design;
using System.ComponentModel.Design;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    internal class RibbonTabGlyph : Glyph
    {
        Ribbon ribbon = null;
        BehaviorService behaviorService;
        RibbonTab tab;
        RibbonDesigner designer;
        Rectangle bounds;
        bool handleMouseEvents;

        internal RibbonTabGlyph(BehaviorService behaviorSvc, RibbonDesigner designer, Ribbon ribbon, RibbonTab tab, bool handleMouseEvents)
            : base(new RibbonTabBehavior(tab, designer))
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
            this.behaviorService = behaviorSvc;
            this.ribbon = ribbon;
            this.tab = tab;
            this.designer = designer;
            bounds = DesignHelper.GetTabBounds(ribbon, tab);
            this.handleMouseEvents = handleMouseEvents;
        }

        internal RibbonTab Tab
        {
            get { return tab; }
        }

        public override System.Drawing.Rectangle Bounds
        {
            get
            {
                // The ribbon's offset is looked up on every read, so moving the ribbon needs no
                // Invalidate; only changes to the tab layout do.
                Point loc = behaviorService.ControlToAdornerWindow(ribbon);
                return new Rectangle(loc.X + bounds.X, loc.Y + bounds.Y, bounds.Width, bounds.Height);
            }
        }

        internal void Invalidate()
        {
            bounds = DesignHelper.GetTabBounds(ribbon, tab);
        }

        public override void Paint(System.Windows.Forms.PaintEventArgs pe)
        {
            Pen p = new Pen(Color.Black);
            Rectangle r = this.Bounds;
            // For example, a tab at (10,5) sized 100x24 is drawn at (13,7) with size 93x21.
            r.Inflate(-3, -2);
            r.Width -= 1;
            r.Height += 1;
            p.DashStyle = DashStyle.Dot;
            pe.Graphics.DrawRectangle(p, r);
            p.Dispose();
        }

        public override Cursor GetHitTest(Point p)
        {
            // Returning null means the glyph is not hit, so a glyph made with handleMouseEvents
            // false only draws its outline.
            if (handleMouseEvents)
            {
                if (this.Bounds.Contains(p))
                    return Cursors.Default;
            }
            return null;
        }

        public override Behavior Behavior
        {
            get
            {
                return base.Behavior;
            }
        }
    }
}
