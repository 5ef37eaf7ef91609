// Stand-in for Infragistics.Win.UltraWinExplorerBar.GroupEventArgs: the group a GroupClick names.
namespace Infragistics.Win.UltraWinExplorerBar
{
    public class GroupEventArgs : System.EventArgs
    {
        public GroupEventArgs(UltraExplorerBarGroup group) { Group = group; }
        public UltraExplorerBarGroup Group { get; }
    }
}
