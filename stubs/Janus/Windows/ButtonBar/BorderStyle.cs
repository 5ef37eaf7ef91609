// Stands in for Janus.Windows.ButtonBar.BorderStyle: how the bar's border is drawn.
namespace Janus.Windows.ButtonBar
{
    public enum BorderStyle
    {
        None,
        Flat,
        Sunken,
        Raised
    }
}
