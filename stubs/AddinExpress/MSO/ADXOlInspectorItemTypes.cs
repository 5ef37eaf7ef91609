// Stands in for AddinExpress.MSO.ADXOlInspectorItemTypes (Add-in Express for Office, outside code that can't be had): the Outlook item kinds a control shows for in an item window.
namespace AddinExpress.MSO
{
    [System.Flags]
    public enum ADXOlInspectorItemTypes
    {
        oliiUnknown = 0,
        oliiDefault = 1
    }
}
