/*
 * Declares an internal class with no members.
 */
namespace Gallanex.AI.UI.controls
{
    internal class ActDesignerOverlay
    {
    }
}
