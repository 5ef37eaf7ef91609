// Stands in for Janus.Windows.UI.CommandBars.UIRebar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.CommandBars
{
    public class UIRebar : System.Windows.Forms.Panel
    {
        /// <summary>The command manager whose command bars the rebar holds.</summary>
        public UICommandManager CommandManager { get; set; }
    }
}
