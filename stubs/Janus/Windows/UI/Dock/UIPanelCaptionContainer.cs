// Stands in for Janus.Windows.UI.Dock.UIPanelCaptionContainer: the caption area of a panel group.
namespace Janus.Windows.UI.Dock
{

    public class UIPanelCaptionContainer : System.Windows.Forms.Panel
    {
    }
}
