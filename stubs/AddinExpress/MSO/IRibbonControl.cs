// Stands in for AddinExpress.MSO.IRibbonControl (Add-in Express for Office, outside code that can't be had): the ribbon control a ribbon event comes from.
namespace AddinExpress.MSO
{
    public interface IRibbonControl
    {
        string Id { get; }
        object Context { get; }
    }
}
