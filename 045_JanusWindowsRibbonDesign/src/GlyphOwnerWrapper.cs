using System;
using System.Windows.Forms;
using System.Drawing;
using Janus.Windows.Ribbon;
namespace Janus.Windows.Ribbon.Design
{
    // Represents any supported glyph owner (Ribbon and RibbonStatusbar)
    internal class GlyphOwnerWrapper
    {
        private object _glyphOwner;

        /// <summary>
        /// Throws InvalidOperationException for any owner other than Ribbon or RibbonStatusBar, so
        /// the DesignHelper calls below only ever get those two types.
        /// </summary>
        internal GlyphOwnerWrapper(object glyphOwner)
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
            if (!(glyphOwner is Ribbon) && !(glyphOwner is RibbonStatusBar))
            {
                throw new InvalidOperationException ();
            }
            _glyphOwner = glyphOwner;
        }

        internal Control Control
        {
            get
            {
                return _glyphOwner as Control;
            }
        }
        // Converts a point in screen coordinates into client coordinates
        internal Point PointToClient(Point screenPoint)
        {
            Control ext = this.Control;
            if (ext != null)
            {
                return ext.PointToClient(screenPoint);
            }
            else
            {
                // Without a control owner the point comes back unchanged.
                return screenPoint;
            }
        }
        // Gets the command if any at the given reference
        internal CommandBase GetCommandAt(Point pt)
        {
            return DesignHelper.GetCommandAt(_glyphOwner, pt);
        }

        /// <summary>
        /// Gets bounds of specified command
        /// </summary>
        internal Rectangle GetCommandBounds(CommandBase command)
        {
            return DesignHelper.GetCommandBounds(_glyphOwner, command);
        }
        /// <summary>
        /// Gets the backstage bar bounds
        /// </summary>
        internal Rectangle GetBackstageBarBounds()
        {
            return DesignHelper.GetBackstageBarBounds(_glyphOwner);
        }
    }
}
