// Stands in for Janus.Windows.UI.Tab.TabStripAlignment: the side of a tab control its tabs are on
// (in the order of System.Windows.Forms.TabAlignment, which the stand-in sets from it).
namespace Janus.Windows.UI.Tab
{
    public enum TabStripAlignment { Top, Bottom, Left, Right }
}
