// Stands in for Act.UI.ActEnvironment (outside code that can't be had): what the host's environment offers.
namespace Act.UI
{
    public class ActEnvironment
    {
        /// <summary>Whether an e-mail system is set up for ACT! to send through. The stand-in host has none
        /// (callers fall back to a mailto: link).</summary>
        public static bool CanEmail() { return false; }
    }
}
