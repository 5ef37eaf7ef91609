// Stands in for Add-in Express's ADXWindowLayout (outside code that can't be had): where a form sits in the host's window.
namespace AddinExpress.Extensions
{
    public enum ADXWindowLayout
    {
        Unknown = 0,
        Client = 1,
    }
}
