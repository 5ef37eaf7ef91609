// Stands in for AddinExpress.MSO.ADXOlExplorerItemTypes (Add-in Express for Office, outside code that can't be had): the Outlook folder item kinds a control shows for in the main window.
namespace AddinExpress.MSO
{
    [System.Flags]
    public enum ADXOlExplorerItemTypes
    {
        oleiUnknown = 0,
        oleiDefault = 1
    }
}
