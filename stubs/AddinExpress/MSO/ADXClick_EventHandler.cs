// Stands in for ObroVik.MSO.ADXClick_EventHandler (Add-in Express for Office, outside code that can't be had): the handler of a command bar button's click.
namespace ObroVik.MSO
{
    public delegate void ADXClick_EventHandler(object sender);
}
