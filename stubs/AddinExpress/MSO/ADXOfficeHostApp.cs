// Stands in for AddinExpress.MSO.ADXOfficeHostApp (Add-in Express for Office, outside code that can't be had): the Office programs an add-in or command bar is for (flags).
namespace AddinExpress.MSO
{
    [System.Flags]
    public enum ADXOfficeHostApp
    {
        ohaNone = 0,
        ohaExcel = 1,
        ohaWord = 2,
        ohaOutlook = 4
    }
}
