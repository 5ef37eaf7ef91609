// Stands in for Janus.Windows.UI.Dock.UIPager: a panel that scrolls the control it holds.
namespace Janus.Windows.UI.Dock
{
    public class UIPager : System.Windows.Forms.Panel
    {
        public UIPager()
        {
            AutoScroll = true;
        }
    }
}
