// Stands in for Zoople.CancellableUserInteractionEventsArgs (outside code that can't be had): an editor action the handler may cancel.
namespace Zoople
{
    public class CancellableUserInteractionEventsArgs : System.EventArgs
    {
        public string InteractionType { get; set; }
        public bool Cancel { get; set; }

        /// <summary>The key of a keyboard action ("onkeydown").</summary>
        public System.Windows.Forms.KeyEventArgs Keys { get; set; }
    }
}
