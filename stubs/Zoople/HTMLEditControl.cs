// Stands in for Zoople.HTMLEditControl (outside code that can't be had): a plain HTML editor that keeps the
// document's HTML and raises the editor's interaction events.
namespace Zoople
{
    public class HTMLEditControl : System.Windows.Forms.UserControl
    {
        public event System.EventHandler<UserInteractionEventsArgs> UserInteraction;
        public event System.EventHandler<CancellableUserInteractionEventsArgs> CancellableUserInteraction;
        public event System.EventHandler<SelectionInfoUpdatedEventArgs> CurrentSelectionInfoUpdated;

        /// <summary>The HTML of the document being edited.</summary>
        public string DocumentHTML { get; set; } = "";
    }
}
