// Stands in for ObroVik.MSO.ADXRibbonXControlSize (Add-in Express for Office, outside code that can't be had): the size of a ribbon button.
namespace ObroVik.MSO
{
    public enum ADXRibbonXControlSize
    {
        ADXRegular = 0,
        ADXLarge = 1
    }
}
