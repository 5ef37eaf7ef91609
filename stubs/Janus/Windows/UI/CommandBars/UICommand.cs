// Stands in for Janus.Windows.UI.CommandBars.UICommand: a command (menu or toolbar item) with its Text.
using System.ComponentModel;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommand : Component
    {
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> Popup;
        public event System.EventHandler<Janus.Windows.UI.CommandBars.CommandEventArgs> Click;

        public UICommand()
        {
        }

        public UICommand(string key, string text)
        {
            Key = key;
            Text = text;
        }

        public string Key { get; set; }

        public string Text { get; set; }
    }
}
