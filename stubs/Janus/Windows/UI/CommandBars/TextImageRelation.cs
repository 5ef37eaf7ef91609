// Stands in for Janus.Windows.UI.CommandBars.TextImageRelation: how a command's text and image are placed.
namespace Janus.Windows.UI.CommandBars
{
    public enum TextImageRelation
    {
        ImageBeforeText,
        TextBeforeImage,
        ImageAboveText,
        TextAboveImage,
        Overlay
    }
}
