/*
 * An invisible adorner glyph over the ribbon's backstage bar that routes clicks on the bar to
 * BackstageBehavior. The bar's rectangle is cached in the ribbon's client coordinates and moved
 * into adorner-window coordinates each time Bounds is read. Invalidate refreshes the cache after
 * the layout changes. The hit test claims the point only where DesignHelper reports a backstage
 * hit and no drag is running; otherwise the point passes to other glyphs.
 */
using System.Windows.Forms.Design.Behavior;
using System.Windows.Forms;
using System.Drawing;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    internal class BackstageGlyph : Glyph
    {
        GlyphOwnerWrapper _owner;
        BehaviorService behaviorService;
        BackstageMenu bsMenu;
        RibbonDesigner ribbonDesigner;
        Rectangle bounds;
        Ribbon ribbon;

        /// <summary>
        /// The behavior gets the same menu, ribbon, designer and service, so both objects act on
        /// one ribbon.
        /// </summary>
        internal BackstageGlyph(BehaviorService behaviorSvc, RibbonDesigner designer, Ribbon owner, BackstageMenu bsMenu)
            : base(new BackstageBehavior(bsMenu, owner, designer, behaviorSvc))
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();

            this.ribbon = owner;
            this.behaviorService = behaviorSvc;
            this._owner = new GlyphOwnerWrapper(owner);
            this.bsMenu = bsMenu;
            this.ribbonDesigner = designer;
            // The cached bounds stay as they are until Invalidate is called.
            this.bounds = this._owner.GetBackstageBarBounds();
        }

        internal BackstageMenu BackstageMenu
        {
            get { return bsMenu; }
        }

        public override Rectangle Bounds
        {
            get
            {
                // Worked example: a control origin of (20,30) in the adorner window and cached
                // bounds (0,50,300,25) give (20,80,300,25).
                Point loc = behaviorService.ControlToAdornerWindow(_owner.Control);
                return new Rectangle(loc.X + bounds.X, loc.Y + bounds.Y,
                                     bounds.Width, bounds.Height);
            }
        }

        internal void Invalidate()
        {
            bounds = _owner.GetBackstageBarBounds();
        }

        public override void Paint(PaintEventArgs pe)
        {
            // A zero-sized bar, for example one with no backstage shown, draws nothing.
            if (bounds.Width > 0 && bounds.Height > 0)
            {
                pe.Graphics.FillRectangle(Brushes.Transparent, this.Bounds);
            }
        }

        public override Cursor GetHitTest(Point p)
        {
            Point point = behaviorService.AdornerWindowPointToScreen(p);
            // Only hit-test results above 1 claim the point. Returning null tells the behavior
            // service that this glyph was not hit.
            if (DesignHelper.BackstageHitTest(ribbon, point) > 1
                && ribbonDesigner != null
                && !ribbonDesigner.IsDragging)
            {
                return Cursors.Default;
            }
            else
            {
                return null;
            }
        }
    }
}
