// Stand-in for Infragistics.Win.UltraWinExplorerBar.GroupClickEventHandler.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public delegate void GroupClickEventHandler(object sender, GroupEventArgs e);
}
