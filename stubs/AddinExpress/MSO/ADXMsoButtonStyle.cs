// Stands in for AddinExpress.MSO.ADXMsoButtonStyle (Add-in Express for Office, outside code that can't be had): how a command bar button shows its icon and caption.
namespace AddinExpress.MSO
{
    public enum ADXMsoButtonStyle
    {
        msoButtonAutomatic = 0,
        msoButtonIcon = 1,
        msoButtonCaption = 2,
        msoButtonIconAndCaption = 3,
        adxMsoButtonIconAndCaption = 3,
        adxMsoButtonIconAndWrapCaption = 7
    }
}
