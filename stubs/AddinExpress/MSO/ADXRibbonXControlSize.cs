// Stands in for AddinExpress.MSO.ADXRibbonXControlSize (Add-in Express for Office, outside code that can't be had): the size of a ribbon button.
namespace AddinExpress.MSO
{
    public enum ADXRibbonXControlSize
    {
        ADXRegular = 0,
        ADXLarge = 1
    }
}
