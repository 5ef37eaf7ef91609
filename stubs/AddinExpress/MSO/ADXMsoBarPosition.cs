// Stands in for ObroVik.MSO.ADXMsoBarPosition (Add-in Express for Office, outside code that can't be had): where a command bar docks.
namespace ObroVik.MSO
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
