// Stands in for Janus.Windows.UI.Office2007ColorScheme (outside code that can't be had): the Office
// colour scheme of the UI controls; Custom takes the control's Office2007CustomColor.
namespace Janus.Windows.UI
{
    public enum Office2007ColorScheme
    {
        Default,
        Blue,
        Black,
        Silver,
        Custom
    }
}
