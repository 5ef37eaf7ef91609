// Stands in for Zoople.UserInteractionEventsArgs (outside code that can't be had): what the user did in the editor.
namespace Zoople
{
    public class UserInteractionEventsArgs : System.EventArgs
    {
        public string InteractionType { get; set; }
    }
}
