// Stands in for Janus.Windows.Common.JanusSuperTip (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Common
{
    public class JanusSuperTip : System.ComponentModel.Component
    {
        public event System.EventHandler<Janus.Windows.Common.ToolTipPopUpEventArgs> ToolTipPopUp;

    }
}
