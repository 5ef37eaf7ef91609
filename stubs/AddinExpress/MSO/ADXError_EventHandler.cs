// Stands in for AddinExpress.MSO.ADXError_EventHandler (Add-in Express for Office, outside code that can't be had): the handler of an add-in module's errors.
namespace AddinExpress.MSO
{
    public delegate void ADXError_EventHandler(ADXErrorEventArgs e);
}
