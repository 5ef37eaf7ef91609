/*
 * Mouse behavior for the backstage glyph. It converts each design-surface mouse event to screen
 * coordinates and forwards it, with the button, to DesignHelper's backstage handlers for the
 * ribbon. The bool each handler returns is passed back to the behavior service, which uses it to
 * decide whether the event was handled.
 */
using System.Windows.Forms.Design.Behavior;
using System.Windows.Forms;
using System.Drawing;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    internal class BackstageBehavior : Behavior
    {
        private BackstageMenu bsMenu;
        private GlyphOwnerWrapper owner;
        private RibbonDesigner ribbonDesigner;
        private Ribbon ribbon;
        BehaviorService behaviorService;
        Point dragPoint;

        internal BackstageBehavior(BackstageMenu bsMenu, Ribbon owner, RibbonDesigner designer, BehaviorService behaviorService)
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();

            this.bsMenu = bsMenu;
            this.ribbon = owner;
            this.owner = new GlyphOwnerWrapper(owner);
            this.ribbonDesigner = designer;
            this.behaviorService = behaviorService;
            this.dragPoint = Cursor.Position;
        }

        public override bool OnMouseDown(Glyph g, MouseButtons button, Point mouseLoc)
        {
            // The behavior service gives points relative to the adorner window, but the
            // DesignHelper backstage routines take screen coordinates.
            Point p = behaviorService.AdornerWindowPointToScreen(mouseLoc);
            return DesignHelper.ProcessBackstageMouseDown(ribbon, button, p.X, p.Y);
        }

        public override bool OnMouseUp(Glyph g, MouseButtons button)
        {
            // OnMouseUp receives no location, so the cursor's current screen position stands in
            // for it.
            Point p = Cursor.Position;
            return DesignHelper.ProcessBackstageMouseUp(ribbon, button, p.X, p.Y);
        }

        public override bool OnMouseMove(Glyph g, MouseButtons button, Point mouseLoc)
        {
            Point p = behaviorService.AdornerWindowPointToScreen(mouseLoc);
            return DesignHelper.ProcessBackstageMouseMove(ribbon, button, p.X, p.Y);
        }
    }
}
