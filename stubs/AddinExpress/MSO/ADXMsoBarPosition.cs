// Stands in for AddinExpress.MSO.ADXMsoBarPosition (Add-in Express for Office, outside code that can't be had): where a command bar docks.
namespace AddinExpress.MSO
{
    public enum ADXMsoBarPosition
    {
        msoBarLeft = 0,
        msoBarTop = 1,
        msoBarRight = 2,
        msoBarBottom = 3,
        msoBarFloating = 4,
        msoBarPopup = 5,
        msoBarMenuBar = 6
    }
}
