// Stands in for Janus.Windows.UI.CommandBars.UICommandStateStyles: the look of a command in its states.
namespace Janus.Windows.UI.CommandBars
{
    public class UICommandStateStyles
    {
        private readonly Janus.Windows.UI.FormatStyle formatStyle = new Janus.Windows.UI.FormatStyle();

        public Janus.Windows.UI.FormatStyle FormatStyle
        {
            get { return formatStyle; }
        }
    }
}
