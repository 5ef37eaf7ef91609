// Stands in for Act.Framework.ComponentModel.Core.Dashboard.FilterEventArgs (outside code that can't be had): the arguments of a dashboard component's FilterClick.
namespace Act.Framework.ComponentModel.Core.Dashboard
{
    public class FilterEventArgs : System.EventArgs
    {
    }
}
