/*
 * An adorner glyph that covers one command on a ribbon or status bar. Each constructor creates a
 * CommandBehavior with the same arguments, which handles the glyph's mouse input. The command's
 * rectangle is cached in the owner's client coordinates and moved into adorner-window coordinates
 * whenever Bounds is read. Invalidate refreshes the cache after layout changes. Painting draws a
 * hot highlight through DesignHelper. The hit test shows a move cursor inside the bounds while the
 * owning designer is not dragging.
 */
using System;
using System.Windows.Forms.Design.Behavior;
using System.Windows.Forms;
using Janus.Windows.Ribbon;
using System.Drawing;

namespace Janus.Windows.Ribbon.Design
{
    internal class CommandGlyph : Glyph
    {
        GlyphOwnerWrapper _owner;
        BehaviorService behaviorService;
        CommandBase command;
        RibbonDesigner ribbonDesigner;
        StatusBarDesigner statusBarDesigner;
        Rectangle bounds;

        internal CommandGlyph(BehaviorService behaviorSvc, RibbonDesigner designer, Ribbon owner, CommandBase command)
            : base(new CommandBehavior(command, owner, designer, behaviorSvc))
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();

            this.behaviorService = behaviorSvc;
            this._owner = new GlyphOwnerWrapper(owner);
            this.command = command;
            this.ribbonDesigner = designer;
            // The bounds are read once here and stay stale until Invalidate runs.
            this.bounds = this._owner.GetCommandBounds(command);
        }

        internal CommandGlyph(BehaviorService behaviorSvc, StatusBarDesigner designer, RibbonStatusBar owner, CommandBase command)
            : base(new CommandBehavior(command, owner, designer, behaviorSvc))
        {
            this.behaviorService = behaviorSvc;
            this._owner = new GlyphOwnerWrapper(owner);
            this.command = command;
            this.statusBarDesigner = designer;
            this.bounds = this._owner.GetCommandBounds(command);
        }

        internal CommandBase Command
        {
            get { return command; }
        }

        public override Rectangle Bounds
        {
            get
            {
                // Worked example: an owner origin of (10,40) in the adorner window and cached
                // bounds (5,5,60,22) give (15,45,60,22).
                Point loc = behaviorService.ControlToAdornerWindow(_owner.Control);
                return new Rectangle(loc.X + bounds.X, loc.Y + bounds.Y,
                                     bounds.Width, bounds.Height);
            }
        }

        internal void Invalidate()
        {
            bounds = _owner.GetCommandBounds(command);
        }

        public override void Paint(PaintEventArgs pe)
        {
            // A command with an empty rectangle, such as a hidden one, gets no highlight.
            if (bounds.Width > 0 && bounds.Height > 0)
            {
                DesignHelper.DrawGlyphHot(_owner.Control, pe.Graphics, this.Bounds);
            }
        }

        public override Cursor GetHitTest(Point p)
        {
            // Both the point and Bounds are in adorner-window coordinates, so no conversion is
            // needed.
            if (this.Bounds.Contains(p))
            {
                if (ribbonDesigner != null)
                {
                    if (!ribbonDesigner.IsDragging)
                    {
                        return Cursors.SizeAll;
                    }
                }
                else if (statusBarDesigner != null)
                {
                    if (!statusBarDesigner.IsDragging)
                    {
                        return Cursors.SizeAll;
                    }
                }
            }
            // Null means the glyph was not hit. This includes points inside the glyph while a drag
            // is running, so the drag receives the mouse.
            return null;
        }
    }
}
