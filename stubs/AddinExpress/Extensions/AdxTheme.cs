// Stands in for Add-in Express's AdxTheme (outside code that can't be had): the host's colour theme that a form is drawn in.
namespace AddinExpress.Extensions
{
    public class AdxTheme
    {
    }
}
