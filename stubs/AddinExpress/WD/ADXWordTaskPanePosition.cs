// Stands in for AddinExpress.WD.ADXWordTaskPanePosition (Add-in Express for Office, outside code that can't be had): where a Word task pane is docked.
namespace AddinExpress.WD
{
    public enum ADXWordTaskPanePosition
    {
        wdTaskPaneDockPositionLeft = 1,
        wdTaskPaneDockPositionTop = 2,
        wdTaskPaneDockPositionRight = 4,
        wdTaskPaneDockPositionBottom = 8
    }
}
