// Stands in for Zoople.CancellableUserInteractionEventsArgs (outside code that can't be had): an editor action the handler may cancel.
namespace Zoople
{
    public class CancellableUserInteractionEventsArgs : System.EventArgs
    {
        public string InteractionType { get; set; }
        public bool Cancel { get; set; }
    }
}
