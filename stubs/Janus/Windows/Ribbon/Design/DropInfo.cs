// Part of the Janus ribbon stand-in: where a dragged command would go inside a container command, the
// index in its commands and the slot between them.
using System.Drawing;

namespace Janus.Windows.Ribbon.Design
{
    internal class DropInfo
    {
        internal readonly int Index;
        internal readonly Rectangle Rect;

        internal DropInfo(int index, Rectangle rect)
        {
            Index = index;
            Rect = rect;
        }
    }
}
