// Stands in for Janus.Windows.EditControls.UIButtonStateStyles (outside code that can't be had): the look of a button in its states.
namespace Janus.Windows.EditControls
{
    public class UIButtonStateStyles
    {
        public Janus.Windows.UI.FormatStyle FormatStyle { get; } = new Janus.Windows.UI.FormatStyle();

        /// <summary>The look while the pointer is over the button.</summary>
        public Janus.Windows.UI.FormatStyle HotFormatStyle { get; } = new Janus.Windows.UI.FormatStyle();

        /// <summary>The look while the button is selected, as set.</summary>
        public Janus.Windows.UI.FormatStyle SelectedFormatStyle { get; } = new Janus.Windows.UI.FormatStyle();
    }
}
