/*
 * Draws a small red arrow on the designer's adorner layer at a fixed spot inside a Ribbon or
 * RibbonStatusBar. The owner is wrapped in a GlyphOwnerWrapper, which throws unless it is given
 * one of those two types. Bounds adds the stored rectangle to the owner's position in adorner
 * coordinates, so the arrow follows the control when it moves. The glyph returns no cursor from
 * hit testing, and DropArrowBehavior keeps the base Behavior's defaults.
 */
using System.Windows.Forms.Design.Behavior;
using System.Drawing;
using System.Drawing.Drawing2D;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    internal class DropArrowGlyph : Glyph
    {
        private BehaviorService behaviorService;
        /// <summary>
        /// Relative to the owner control's top-left corner, not to the adorner window.
        /// </summary>
        private Rectangle bounds;
        private GlyphOwnerWrapper owner;
        private System.Windows.Forms.ArrowDirection arrowDirection;

        internal DropArrowGlyph(BehaviorService behaviorSvc, Ribbon owner, Rectangle bounds, System.Windows.Forms.ArrowDirection arrowDirection)
            : base(new DropArrowBehavior())
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
            this.behaviorService = behaviorSvc;
            this.bounds = bounds;
            this.owner = new GlyphOwnerWrapper (owner);
            this.arrowDirection = arrowDirection;
        }


        internal DropArrowGlyph(BehaviorService behaviorSvc, RibbonStatusBar owner, Rectangle bounds, System.Windows.Forms.ArrowDirection arrowDirection)
            : base(new DropArrowBehavior())
        {
            this.behaviorService = behaviorSvc;
            this.bounds = bounds;
            this.owner = new GlyphOwnerWrapper(owner);
            this.arrowDirection = arrowDirection;
        }
        public override Rectangle Bounds
        {
            get
            {
                // Example: an owner at (100, 50) in the adorner window with stored bounds (20, 5,
                // 10, 10) gives (120, 55, 10, 10).
                Point start = this.behaviorService.ControlToAdornerWindow(this.owner.Control);
                return new Rectangle(start.X + this.bounds.X, start.Y + this.bounds.Y, this.bounds.Width, this.bounds.Height);
            }
        }
      
        /// <summary>
        /// Returning null means the glyph never claims the mouse, so no cursor is shown for it.
        /// </summary>
        public override System.Windows.Forms.Cursor GetHitTest(Point p)
        {
            return null;
        }
      
        public override void Paint(System.Windows.Forms.PaintEventArgs pe)
        {
            // An empty rectangle draws nothing. The local bounds below hides the field and holds
            // adorner coordinates.
            if (this.bounds.Width > 0 && this.bounds.Height > 0)
            {
                Pen pen = new Pen(System.Drawing.Color.Red);
                Rectangle bounds = this.Bounds;

                switch (arrowDirection)
                {

                    // A 4-pixel-wide stem (x offsets 3 to 6) fills rows 0 to 3. Rows 4 to 8 then
                    // form the head, narrowing from x 0–9 to x 4–5, so the point is at the bottom
                    // of a 10-pixel-wide shape.
                    case System.Windows.Forms.ArrowDirection.Down:
                        for (int i = 0; i < 4; i++)
                        {
                            pe.Graphics.DrawLine(pen, bounds.X + 3, bounds.Top + i, bounds.X + 6, bounds.Top + i);
                        }
                        pe.Graphics.DrawLine(pen, bounds.X, bounds.Y + 4, bounds.X + 9, bounds.Top + 4);
                        pe.Graphics.DrawLine(pen, bounds.X + 1, bounds.Y + 5, bounds.X + 8, bounds.Top + 5);
                        pe.Graphics.DrawLine(pen, bounds.X + 2, bounds.Y + 6, bounds.X + 7, bounds.Top + 6);
                        pe.Graphics.DrawLine(pen, bounds.X + 3, bounds.Y + 7, bounds.X + 6, bounds.Top + 7);
                        pe.Graphics.DrawLine(pen, bounds.X + 4, bounds.Y + 8, bounds.X + 5, bounds.Top + 8);
                        break;

                    // Mirrors the Down arrow from the bottom edge: the stem fills the 4 rows above
                    // Height, and the head narrows upward from Height−5 to Height−9.
                    case System.Windows.Forms.ArrowDirection.Up:
                        for (int i = 1; i < 5; i++)
                        {
                            pe.Graphics.DrawLine(pen, bounds.X + 3, bounds.Y + bounds.Height - i, bounds.X + 6, bounds.Y + bounds.Height - i);
                        }
                        pe.Graphics.DrawLine(pen, bounds.X, bounds.Y + bounds.Height - 5, bounds.X + 9, bounds.Y + bounds.Height - 5);
                        pe.Graphics.DrawLine(pen, bounds.X + 1, bounds.Y + bounds.Height - 6, bounds.X + 8, bounds.Y + bounds.Height - 6);
                        pe.Graphics.DrawLine(pen, bounds.X + 2, bounds.Y + bounds.Height - 7, bounds.X + 7, bounds.Y + bounds.Height - 7);
                        pe.Graphics.DrawLine(pen, bounds.X + 3, bounds.Y + bounds.Height - 8, bounds.X + 6, bounds.Y + bounds.Height - 8);
                        pe.Graphics.DrawLine(pen, bounds.X + 4, bounds.Y + bounds.Height - 9, bounds.X + 5, bounds.Y + bounds.Height - 9);
                        break;

                    // The same shape turned on its side. The stem runs across columns 1 to 4 at y
                    // 3 to 6, and the head narrows from y 0–9 at column 4 to y 4–5 at column 8.
                    case System.Windows.Forms.ArrowDirection.Right:
                        for (int i = 1; i < 5; i++)
                        {
                            pe.Graphics.DrawLine(pen, bounds.X + i, bounds.Y + 3, bounds.X + i, bounds.Y + 6);
                        }
                        pe.Graphics.DrawLine(pen, bounds.X + 4, bounds.Y, bounds.X + 4, bounds.Y + 9);
                        pe.Graphics.DrawLine(pen, bounds.X + 5, bounds.Y + 1, bounds.X + 5, bounds.Y + 8);
                        pe.Graphics.DrawLine(pen, bounds.X + 6, bounds.Y + 2, bounds.X + 6, bounds.Y + 7);
                        pe.Graphics.DrawLine(pen, bounds.X + 7, bounds.Y + 3, bounds.X + 7, bounds.Y + 6);
                        pe.Graphics.DrawLine(pen, bounds.X + 8, bounds.Y + 4, bounds.X + 8, bounds.Y + 5);
                        break;
                    // Mirrors the Right arrow from the right edge, measuring columns back from
                    // Width, so the point sits at Width−9.
                    case System.Windows.Forms.ArrowDirection.Left:
                        for (int i = 1; i < 5; i++)
                        {
                            pe.Graphics.DrawLine(pen, bounds.X + bounds.Width - i, bounds.Y + 3, bounds.X + bounds.Width - i, bounds.Y + 6);
                        }
                        pe.Graphics.DrawLine(pen, bounds.X + bounds.Width - 5, bounds.Y, bounds.X + bounds.Width - 5, bounds.Y + 9);
                        pe.Graphics.DrawLine(pen, bounds.X + bounds.Width - 6, bounds.Y + 1, bounds.X + bounds.Width - 6, bounds.Y + 8);
                        pe.Graphics.DrawLine(pen, bounds.X + bounds.Width - 7, bounds.Y + 2, bounds.X + bounds.Width - 7, bounds.Y + 7);
                        pe.Graphics.DrawLine(pen, bounds.X + bounds.Width - 8, bounds.Y + 3, bounds.X + bounds.Width - 8, bounds.Y + 6);
                        pe.Graphics.DrawLine(pen, bounds.X + bounds.Width - 9, bounds.Y + 4, bounds.X + bounds.Width - 9, bounds.Y + 5);
                        break;
                }
                // Any other ArrowDirection value still reaches this point with nothing drawn.
                pen.Dispose();
            }
        }
    }

    /// <summary>
    /// Adds nothing to Behavior, so the glyph gets the base class's default handling.
    /// </summary>
    internal class DropArrowBehavior : Behavior
    {
        public DropArrowBehavior()
        {
        }
    }

}
