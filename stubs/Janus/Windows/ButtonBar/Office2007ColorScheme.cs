// Stands in for Janus.Windows.ButtonBar.Office2007ColorScheme: the Office 2007 colours a bar is drawn in.
namespace Janus.Windows.ButtonBar
{
    public enum Office2007ColorScheme
    {
        Default,
        Blue,
        Silver,
        Black,
        Custom
    }
}
