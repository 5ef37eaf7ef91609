// Stands in for AddinExpress.MSO.ADXRibbons (Add-in Express for Office, outside code that can't be had): the Office ribbons a ribbon control shows in (flags).
namespace AddinExpress.MSO
{
    [System.Flags]
    public enum ADXRibbons : long
    {
        msrOutlookMailRead = 1,
        msrOutlookMailCompose = 2,
        msrWordDocument = 1048576
    }
}
