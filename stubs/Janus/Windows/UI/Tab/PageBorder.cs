// Stands in for Janus.Windows.UI.Tab.PageBorder: whether a tab page draws a border.
namespace Janus.Windows.UI.Tab
{
    public enum PageBorder { Default, None, Flat, Thick, Etched, ThreeD, Custom }
}
