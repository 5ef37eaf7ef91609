// Stands in for AddinExpress.MSO.ADXControlList (Add-in Express for Office, outside code that can't be had): the controls a ribbon tab, group, menu or command bar holds, in order.
namespace AddinExpress.MSO
{
    public class ADXControlList : System.Collections.Generic.List<System.ComponentModel.Component>
    {
    }
}
