// Stands in for AddinExpress.MSO.ADXClick_EventHandler (Add-in Express for Office, outside code that can't be had): the handler of a command bar button's click.
namespace AddinExpress.MSO
{
    public delegate void ADXClick_EventHandler(object sender);
}
