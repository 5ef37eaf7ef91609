// Stands in for AddinExpress.MSO.ADXWordWindowActivate_EventHandler (Add-in Express for Office, outside code that can't be had): the handler of Word's WindowActivate event.
namespace AddinExpress.MSO
{
    public delegate void ADXWordWindowActivate_EventHandler(object sender, object hostObj, object window);
}
