// Stand-in for Act.UI.Core.CommandBarButton: a menu or command bar item that runs the command of its URN.
namespace Act.UI.Core
{
    public class CommandBarButton : CommandBarControl
    {
        public CommandBarButton(string text, string toolTip, string category, string urn,
                                System.Drawing.Image largeImage, System.Drawing.Image smallImage)
            : base(text, urn) { ToolTip = toolTip; LargeImage = largeImage; SmallImage = smallImage; }

        /// <summary>An item with an icon, a display style and a separator before it.</summary>
        public CommandBarButton(string text, string toolTip, string category, string urn,
                                System.Drawing.Icon icon, ItemDisplayStyle displayStyle, bool hasSeparator)
            : base(text, urn)
        {
            ToolTip = toolTip; Icon = icon; DisplayStyle = displayStyle; HasSeparator = hasSeparator;
            if (icon != null) SmallImage = icon.ToBitmap();
        }
    }
}
