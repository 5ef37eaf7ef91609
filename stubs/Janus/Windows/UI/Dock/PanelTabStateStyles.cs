// Stands in for Janus.Windows.UI.Dock.PanelTabStateStyles: the look of a panel's tab in each state, kept as set.
namespace Janus.Windows.UI.Dock
{
    public class PanelTabStateStyles
    {
        private readonly Janus.Windows.UI.FormatStyle disabledFormatStyle = new Janus.Windows.UI.FormatStyle();
        private readonly Janus.Windows.UI.FormatStyle hotFormatStyle = new Janus.Windows.UI.FormatStyle();
        private readonly Janus.Windows.UI.FormatStyle selectedFormatStyle = new Janus.Windows.UI.FormatStyle();

        public Janus.Windows.UI.FormatStyle DisabledFormatStyle { get { return disabledFormatStyle; } }
        public Janus.Windows.UI.FormatStyle HotFormatStyle { get { return hotFormatStyle; } }
        public Janus.Windows.UI.FormatStyle SelectedFormatStyle { get { return selectedFormatStyle; } }

        private readonly Janus.Windows.UI.FormatStyle formatStyle = new Janus.Windows.UI.FormatStyle();
        private readonly Janus.Windows.UI.FormatStyle pressedFormatStyle = new Janus.Windows.UI.FormatStyle();

        public Janus.Windows.UI.FormatStyle FormatStyle { get { return formatStyle; } }
        public Janus.Windows.UI.FormatStyle PressedFormatStyle { get { return pressedFormatStyle; } }
    }
}
