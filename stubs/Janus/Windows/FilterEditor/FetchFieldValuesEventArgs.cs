// Stands in for Janus.Windows.FilterEditor.FetchFieldValuesEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.FilterEditor
{
    public class FetchFieldValuesEventArgs : System.EventArgs
    {
    }
}
