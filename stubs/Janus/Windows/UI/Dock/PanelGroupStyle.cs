// Stands in for Janus.Windows.UI.Dock.PanelGroupStyle: how a group shows its panels.
namespace Janus.Windows.UI.Dock
{

    public enum PanelGroupStyle
    {
        Tab,
        TiledHorizontal,
        TiledVertical,
        TaskPane,
        Outlook,
        HorizontalTiles,
        VerticalTiles,
        TabGroup,
        Tabbed,
        OutlookNavigator,
        Default
    }
}
