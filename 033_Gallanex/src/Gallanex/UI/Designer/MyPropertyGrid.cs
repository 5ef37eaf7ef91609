/*
 * Declares an internal control with no members of its own, so it behaves exactly like a plain
 * Control.
 */
using System.Windows.Forms;

namespace Gallanex.UI.Designer
{
    class MyPropertyGrid : Control
    {
    }
}
