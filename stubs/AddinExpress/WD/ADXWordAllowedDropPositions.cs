// Stands in for AddinExpress.WD.ADXWordAllowedDropPositions (Add-in Express for Office, outside code that can't be had): where the user may dock a Word task pane (flags).
namespace AddinExpress.WD
{
    [System.Flags]
    public enum ADXWordAllowedDropPositions
    {
        wdTaskPaneDockPositionLeft = 1,
        wdTaskPaneDockPositionTop = 2,
        wdTaskPaneDockPositionRight = 4,
        wdTaskPaneDockPositionBottom = 8
    }
}
