// Stands in for AddinExpress.MSO.ADXRibbonOnAction_EventHandler (Add-in Express for Office, outside code that can't be had): the handler of a ribbon button's click.
namespace AddinExpress.MSO
{
    public delegate void ADXRibbonOnAction_EventHandler(object sender, IRibbonControl control, bool pressed);
}
